/*
 * Maps one user row of the UserModel entity model to an Entity Framework entity object that an
 * object context can track, serialize and relate to other rows. Each scalar property setter
 * reports the change before and after storing a value checked by StructuralObject.SetValidValue,
 * so edits made through the properties are seen by the change tracker. tid_auth_user is the entity
 * key and screen_name is required, while the two OAuth token strings may be null. Two navigation
 * properties reach a single master_twitters row and a collection of master_users_ff rows through
 * named associations held by the RelationshipManager.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [global::System.Serializable]
    [global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [global::System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName="UserModel", Name="master_users")]
    public class master_users : global::System.Data.Objects.DataClasses.EntityObject
    {
        /// <summary>
        /// Create a new master_users object.
        /// </summary>
        /// <param name="tid_auth_user">Initial value of the tid_auth_user property.</param>
        /// <param name="screen_name">Initial value of the screen_name property.</param>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public static master_users Createmaster_users(global::System.Int64 tid_auth_user, global::System.String screen_name)
        {
            // Fills only the non-nullable members; the OAuth strings stay null and the navigation
            // properties stay empty until they are set or loaded.
            master_users master_users = new master_users();
            // Assigning through the properties rather than the fields runs the setters, so change
            // reporting and validation apply even to a fresh object.
            master_users.tid_auth_user = tid_auth_user;
            // The setter's non-nullable check rejects a null screen_name, so
            // Createmaster_users(42, null) throws instead of returning an entity.
            master_users.screen_name = screen_name;
            return master_users;
        }

        /// <summary>
        /// Backing field for the entity key; it holds 0 until it is set.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Int64 _tid_auth_user;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Int64 tid_auth_user
        {
            get
            {
                return this._tid_auth_user;
            }
            set
            {
                // The changing and changed reports bracket the assignment so the change tracker
                // can note the old value and mark the property modified.
                this.ReportPropertyChanging("tid_auth_user");
                // An Int64 has no null to reject, so the value is stored as passed.
                this._tid_auth_user = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("tid_auth_user");
            }
        }

        /// <summary>
        /// Backing field for the required screen name.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _screen_name;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String screen_name
        {
            get
            {
                return this._screen_name;
            }
            set
            {
                this.ReportPropertyChanging("screen_name");
                // The false argument marks the value as non-nullable, matching IsNullable=false
                // above, so null is refused rather than stored.
                this._screen_name = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("screen_name");
            }
        }

        /// <summary>
        /// Backing field for the optional access token; null means no token is held.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _oauth_access_token;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String oauth_access_token
        {
            get
            {
                return this._oauth_access_token;
            }
            set
            {
                this.ReportPropertyChanging("oauth_access_token");
                // The true argument allows null, so clearing the token is a valid assignment.
                this._oauth_access_token = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("oauth_access_token");
            }
        }

        /// <summary>
        /// Backing field for the optional token secret.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _oauth_access_token_secret;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String oauth_access_token_secret
        {
            get
            {
                return this._oauth_access_token_secret;
            }
            set
            {
                this.ReportPropertyChanging("oauth_access_token_secret");
                // Null is accepted here as well; nothing in this class requires the token and its
                // secret to be set together.
                this._oauth_access_token_secret = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("oauth_access_token_secret");
            }
        }


        /// <summary>
        /// XmlIgnore and SoapIgnore keep the related row out of XML and SOAP output, while
        /// DataMember keeps it in data contract serialization, where IsReference=true on the class
        /// lets object cycles be written as references.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Xml.Serialization.XmlIgnoreAttribute()]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        [global::System.Xml.Serialization.SoapIgnoreAttribute()]
        [global::System.Data.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("UserModel", "FK_master_twitters_master_users_tid", "master_twitters")]
        public Raltalio.DAL.master_twitters master_twitters
        {
            get
            {
                // Reads through the EntityReference for the named association, so the result is
                // whatever entity that reference currently holds; this property and
                // master_twittersReference work on the same association end.
                return ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_twitters>("UserModel.FK_master_twitters_master_users_tid", "master_twitters").Value;
            }
            set
            {
                ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_twitters>("UserModel.FK_master_twitters_master_users_tid", "master_twitters").Value = value;
            }
        }
        /// <summary>
        /// Exposes the underlying EntityReference so callers can load it or inspect its state;
        /// Browsable(false) hides it from designer property grids.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.ComponentModel.BrowsableAttribute(false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Data.Objects.DataClasses.EntityReference<Raltalio.DAL.master_twitters> master_twittersReference
        {
            get
            {
                return ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_twitters>("UserModel.FK_master_twitters_master_users_tid", "master_twitters");
            }
            set
            {
                // A null value is ignored, leaving the current reference in place.
                if ((value != null))
                {
                    ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.InitializeRelatedReference<Raltalio.DAL.master_twitters>("UserModel.FK_master_twitters_master_users_tid", "master_twitters", value);
                }
            }
        }

        /// <summary>
        /// Collection side of the association between this user and its master_users_ff rows.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Xml.Serialization.XmlIgnoreAttribute()]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        [global::System.Data.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("UserModel", "FK_master_users_master_users_ff_tid_auth_user", "master_users_ff")]
        [global::System.Xml.Serialization.SoapIgnoreAttribute()]
        public global::System.Data.Objects.DataClasses.EntityCollection<Raltalio.DAL.master_users_ff> master_users_ff
        {
            get
            {
                // Returns the EntityCollection held by the RelationshipManager, so adding or
                // removing items changes the relationships the context tracks.
                return ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedCollection<Raltalio.DAL.master_users_ff>("UserModel.FK_master_users_master_users_ff_tid_auth_user", "master_users_ff");
            }
            set
            {
                // As with the reference, a null assignment is skipped and only a non-null
                // collection is passed to InitializeRelatedCollection.
                if ((value != null))
                {
                    ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.InitializeRelatedCollection<Raltalio.DAL.master_users_ff>("UserModel.FK_master_users_master_users_ff_tid_auth_user", "master_users_ff", value);
                }
            }
        }
    }
}

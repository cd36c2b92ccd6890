/*
 * Maps one row of the UserModel type master_users_ff, keyed by a 64-bit id, and carries boolean
 * flags and nullable timestamps named for following and unfollowing. It also carries two
 * references, one to a master_users row and one to a master_twitters row. Every scalar setter
 * takes the same three steps: ReportPropertyChanging, storing the value through SetValidValue,
 * then ReportPropertyChanged. That is how the EntityObject change tracker learns the old and new
 * values and marks the column for the next SaveChanges. The two references keep no field of their
 * own and go through the RelationshipManager by relationship name. IsReference=true makes
 * data-contract serialization keep shared objects as references, so the graph serializes each
 * entity once.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [global::System.Serializable]
    [global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [global::System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName="UserModel", Name="master_users_ff")]
    public class master_users_ff : global::System.Data.Objects.DataClasses.EntityObject
    {
        /// <summary>
        /// Backing field of the entity key. On a new object it holds 0 until it is set, and the
        /// state manager identifies this row by its value once the entity is attached.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Int64 _id;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Int64 id
        {
            get
            {
                // Reads straight from the field, with no tracking call and no load from the
                // database.
                return this._id;
            }
            set
            {
                // This has to run before the field changes, because the tracker takes its snapshot
                // of the old value here. Since id is the key property, an entity the context
                // already tracks in a state other than Added has the change refused with an
                // exception, and the field stays as it was.
                this.ReportPropertyChanging("id");
                // For a non-nullable Int64, SetValidValue hands the value back unchanged, so any
                // long is stored, including 0 and negatives.
                this._id = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                // Reporting after the write marks id as modified and raises PropertyChanged.
                // Without this call SaveChanges would not send the new value.
                this.ReportPropertyChanged("id");
            }
        }

        /// <summary>
        /// The column is declared non-nullable, so the flag can never be null, and a newly
        /// constructed object starts at false.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_user_following;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_user_following
        {
            get
            {
                return this._is_user_following;
            }
            set
            {
                // The setter makes no equality check. Assigning the value the flag already holds
                // still goes through both reports, and the tracker treats the property as changed.
                this.ReportPropertyChanging("is_user_following");
                this._is_user_following = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                // Both reports use the literal "is_user_following". They must spell the property
                // exactly, or the tracker cannot match the change to a mapped member.
                this.ReportPropertyChanged("is_user_following");
            }
        }

        /// <summary>
        /// Nullable timestamp: null means no date is stored, and the column is declared nullable to
        /// match.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _user_following_date;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> user_following_date
        {
            get
            {
                return this._user_following_date;
            }
            set
            {
                this.ReportPropertyChanging("user_following_date");
                // For Nullable<DateTime>, SetValidValue returns the value as given. Null is
                // accepted, and no DateTimeKind conversion happens here.
                this._user_following_date = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("user_following_date");
            }
        }

        /// <summary>
        /// A second nullable timestamp. Nothing in this class keeps it in step with
        /// user_following_date or with is_user_following; any rule linking them is left to the code
        /// that sets them.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _user_unfollowing_date;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> user_unfollowing_date
        {
            get
            {
                return this._user_unfollowing_date;
            }
            set
            {
                this.ReportPropertyChanging("user_unfollowing_date");
                // Writing null clears the stored date. The change reports bracket the write just
                // as they do for a real date.
                this._user_unfollowing_date = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("user_unfollowing_date");
            }
        }

        /// <summary>
        /// Non-nullable flag, false on a new object. It is independent of is_user_following, and
        /// any combination of the two can be stored.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_auth_user_following;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_auth_user_following
        {
            get
            {
                return this._is_auth_user_following;
            }
            set
            {
                // Reported by its exact property name, so the tracker records the old flag value
                // before the write below.
                this.ReportPropertyChanging("is_auth_user_following");
                this._is_auth_user_following = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_auth_user_following");
            }
        }

        /// <summary>
        /// Nullable timestamp paired by name with is_auth_user_following. Null stands for no value,
        /// and the class does not derive it from the flag.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _auth_user_following_date;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> auth_user_following_date
        {
            get
            {
                return this._auth_user_following_date;
            }
            set
            {
                this.ReportPropertyChanging("auth_user_following_date");
                // SetValidValue passes the nullable date through unchanged, so null and any
                // DateTime value are both stored as given.
                this._auth_user_following_date = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("auth_user_following_date");
            }
        }

        /// <summary>
        /// Nullable timestamp. As with the other dates, the setter does not check how it orders
        /// against auth_user_following_date.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _auth_user_unfollowing_date;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> auth_user_unfollowing_date
        {
            get
            {
                return this._auth_user_unfollowing_date;
            }
            set
            {
                this.ReportPropertyChanging("auth_user_unfollowing_date");
                // Stored as given. Setting a value earlier or later than the matching following
                // date is not checked anywhere in this class.
                this._auth_user_unfollowing_date = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("auth_user_unfollowing_date");
            }
        }

        /// <summary>
        /// Non-nullable flag, false on a new object. Nothing in this class reads it or depends on
        /// it.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_wum;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_wum
        {
            get
            {
                return this._is_wum;
            }
            set
            {
                this.ReportPropertyChanging("is_wum");
                // Same bracket as the other flags: report the change, store the value through
                // SetValidValue, report again so the column is saved.
                this._is_wum = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_wum");
            }
        }

        /// <summary>
        /// One of two independent block flags. The class does not prevent is_block_follow and
        /// is_block_unfollow from both being true at once.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_block_follow;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_block_follow
        {
            get
            {
                return this._is_block_follow;
            }
            set
            {
                this.ReportPropertyChanging("is_block_follow");
                this._is_block_follow = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_block_follow");
            }
        }

        /// <summary>
        /// Paired by name with is_block_follow but stored separately, and both default to false on
        /// a new object.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_block_unfollow;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_block_unfollow
        {
            get
            {
                return this._is_block_unfollow;
            }
            set
            {
                this.ReportPropertyChanging("is_block_unfollow");
                this._is_block_unfollow = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_block_unfollow");
            }
        }

        /// <summary>
        /// Non-nullable flag, false until set. No other property here changes when it does.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_protected_pending;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_protected_pending
        {
            get
            {
                return this._is_protected_pending;
            }
            set
            {
                this.ReportPropertyChanging("is_protected_pending");
                this._is_protected_pending = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_protected_pending");
            }
        }

        /// <summary>
        /// Non-nullable flag, false on a new object. Like the others, it is saved only after the
        /// reports below mark it modified.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_checked;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_checked
        {
            get
            {
                return this._is_checked;
            }
            set
            {
                this.ReportPropertyChanging("is_checked");
                this._is_checked = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_checked");
            }
        }

        /// <summary>
        /// One of two exclude flags. The two are stored independently, with no rule between them in
        /// this class.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_exclude_follow;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_exclude_follow
        {
            get
            {
                return this._is_exclude_follow;
            }
            set
            {
                this.ReportPropertyChanging("is_exclude_follow");
                this._is_exclude_follow = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_exclude_follow");
            }
        }

        /// <summary>
        /// Non-nullable flag, defaulting to false. Setting it does not touch is_exclude_follow.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_exclude_unfollow;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_exclude_unfollow
        {
            get
            {
                return this._is_exclude_unfollow;
            }
            set
            {
                this.ReportPropertyChanging("is_exclude_unfollow");
                this._is_exclude_unfollow = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_exclude_unfollow");
            }
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Xml.Serialization.XmlIgnoreAttribute()]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        [global::System.Xml.Serialization.SoapIgnoreAttribute()]
        [global::System.Data.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("UserModel", "FK_master_users_master_users_ff_tid_auth_user", "master_users")]
        public Raltalio.DAL.master_users master_users
        {
            // Reads the related master_users entity through the relationship whose name ends in
            // tid_auth_user. Value is null when no row is related or the reference is not loaded.
            // XmlIgnore and SoapIgnore keep this property out of XML and SOAP serialization, while
            // DataMember keeps it in data-contract serialization.
            get
            {
                // The relationship name and the role name "master_users" must match the model
                // exactly, or the RelationshipManager lookup fails.
                return ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_users>("UserModel.FK_master_users_master_users_ff_tid_auth_user", "master_users").Value;
            }
            // Assigning replaces the related master_users, and assigning null removes the link.
            // The context writes the matching foreign-key change when SaveChanges runs.
            set
            {
                ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_users>("UserModel.FK_master_users_master_users_ff_tid_auth_user", "master_users").Value = value;
            }
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Xml.Serialization.XmlIgnoreAttribute()]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        [global::System.Xml.Serialization.SoapIgnoreAttribute()]
        [global::System.Data.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("UserModel", "FK_master_twitters_master_users_ff_tid_user", "master_twitters")]
        public Raltalio.DAL.master_twitters master_twitters
        {
            // Same pattern for the master_twitters reference, reached through the relationship
            // ending in tid_user. Value is null when that reference is not loaded or nothing is
            // related.
            get
            {
                // The relationship and role strings have to agree with the model's names, because
                // the manager finds the reference by name and not by type.
                return ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_twitters>("UserModel.FK_master_twitters_master_users_ff_tid_user", "master_twitters").Value;
            }
            // Setting a master_twitters object attaches it as the related end. Null clears the
            // relationship, which the context saves as a foreign-key change.
            set
            {
                ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_twitters>("UserModel.FK_master_twitters_master_users_ff_tid_user", "master_twitters").Value = value;
            }
        }
    }
}

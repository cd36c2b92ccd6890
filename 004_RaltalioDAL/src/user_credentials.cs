/*
 * Maps one row of the AppModel type user_credentials, keyed by the 64-bit tid, with a required
 * screen_name, nullable OAuth access token and token-secret strings, a nullable db_path and a
 * revoked flag. Each setter reports the change to the EntityObject tracker around the write, so
 * SaveChanges sends only the properties that were set. For strings, SetValidValue also gets a
 * nullability flag: it refuses null for screen_name and lets null through for the other three
 * strings.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [global::System.Serializable]
    [global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [global::System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName="AppModel", Name="user_credentials")]
    public class user_credentials : global::System.Data.Objects.DataClasses.EntityObject
    {
        /// <summary>
        /// Key field, 0 on a new object. Once the entity is tracked in a state other than Added,
        /// changing it is refused at the ReportPropertyChanging call.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Int64 _tid;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Int64 tid
        {
            get
            {
                return this._tid;
            }
            set
            {
                // Must come before the write, so that the tracker snapshots the old key and can
                // reject the change without the field being altered.
                this.ReportPropertyChanging("tid");
                this._tid = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("tid");
            }
        }

        /// <summary>
        /// Required string. Null is refused by the setter, so a newly constructed object holds null
        /// only until screen_name is assigned.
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
                // The false argument makes SetValidValue throw a ConstraintException on null. Only
                // null is checked; no length or format check happens here.
                this._screen_name = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("screen_name");
            }
        }

        /// <summary>
        /// Nullable string, so null means no token is stored. It is a DataMember and goes along
        /// whenever the object is data-contract serialized.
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
                // The true argument lets null through. Any string value is stored as given,
                // without trimming or checks.
                this._oauth_access_token = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("oauth_access_token");
            }
        }

        /// <summary>
        /// Nullable string held alongside the token. Like every scalar here, it is a DataMember, so
        /// it is included in data-contract serialization.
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
                // Null is allowed. The value is stored unchanged and marked modified by the report
                // that follows.
                this._oauth_access_token_secret = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("oauth_access_token_secret");
            }
        }

        /// <summary>
        /// Nullable string. The class only stores it and does not check that it names anything.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _db_path;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String db_path
        {
            get
            {
                return this._db_path;
            }
            set
            {
                this.ReportPropertyChanging("db_path");
                // SetValidValue with true accepts null, so clearing db_path is a normal, tracked
                // change.
                this._db_path = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("db_path");
            }
        }

        /// <summary>
        /// Non-nullable flag, false on a new object. Setting it does not clear or change the token
        /// strings held in the same entity.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Boolean _is_revoked;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Boolean is_revoked
        {
            get
            {
                return this._is_revoked;
            }
            set
            {
                // Reported by name, so the tracker keeps the old flag value and marks the column
                // for the next save.
                this.ReportPropertyChanging("is_revoked");
                this._is_revoked = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_revoked");
            }
        }
    }
}

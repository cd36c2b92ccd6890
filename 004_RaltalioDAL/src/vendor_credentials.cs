/*
 * Maps one row of the AppModel type vendor_credentials, keyed by the ConsumerKey string, with a
 * required ConsumerSecret. Both setters report the change around the write, so the tracker records
 * it, and both refuse null through SetValidValue.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [global::System.Serializable]
    [global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [global::System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName="AppModel", Name="vendor_credentials")]
    public class vendor_credentials : global::System.Data.Objects.DataClasses.EntityObject
    {
        /// <summary>
        /// String key, so identity is decided by the text. Changing it on an entity already tracked
        /// in a state other than Added is refused when the change is reported.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _ConsumerKey;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String ConsumerKey
        {
            get
            {
                return this._ConsumerKey;
            }
            set
            {
                this.ReportPropertyChanging("ConsumerKey");
                // With false, null throws. The changing report has already run by then, but the
                // field keeps its old value.
                this._ConsumerKey = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("ConsumerKey");
            }
        }

        /// <summary>
        /// Required, non-key string. It is stored as given and included in data-contract
        /// serialization.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _ConsumerSecret;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String ConsumerSecret
        {
            get
            {
                return this._ConsumerSecret;
            }
            set
            {
                this.ReportPropertyChanging("ConsumerSecret");
                // Throws a ConstraintException on null, and any non-null string is stored
                // unchanged.
                this._ConsumerSecret = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("ConsumerSecret");
            }
        }
    }
}

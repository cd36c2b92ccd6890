/*
 * Represents one row of the timezone table as a change-tracked entity with a byte key and a
 * required name. Each setter notifies the context before and after it stores the new value, which
 * is how the context detects modifications for SaveChanges.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [global::System.Serializable]
    [global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [global::System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName="UserModel", Name="master_timezone")]
    public class master_timezone : global::System.Data.Objects.DataClasses.EntityObject
    {
        /// <summary>
        /// Byte-sized key, so at most 256 distinct ids, 0 through 255; master_twitters rows link to
        /// this entity through the relationship, not through a copy of this id.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Byte _tzone_id;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Byte tzone_id
        {
            get
            {
                return this._tzone_id;
            }
            set
            {
                // Must run before the field changes so the tracker can capture the old value; for
                // this key property on an attached entity with a key, the change is rejected here.
                this.ReportPropertyChanging("tzone_id");
                this._tzone_id = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("tzone_id");
            }
        }

        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _name;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String name
        {
            get
            {
                return this._name;
            }
            set
            {
                this.ReportPropertyChanging("name");
                // The false argument makes a null name throw, matching IsNullable=false above, so
                // null is refused at assignment instead of at save time.
                this._name = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("name");
            }
        }
    }
}

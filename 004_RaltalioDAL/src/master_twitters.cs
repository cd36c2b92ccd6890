/*
 * Represents one row of the master_twitters table as a change-tracked entity keyed by a 64-bit id
 * and carrying profile text, counters, flags and timestamps, all optional except the key. Every
 * scalar setter follows the same three steps: report the pending change, store the value through
 * SetValidValue, then report the completed change, which lets the owning context mark that
 * property modified and include it in the next SaveChanges. The one navigation property reaches
 * the related timezone through the relationship manager, using the relationship name declared at
 * assembly level, and with lazy loading on it may query the database on first read.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    [global::System.Serializable]
    [global::System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [global::System.Data.Objects.DataClasses.EdmEntityTypeAttribute(NamespaceName="UserModel", Name="master_twitters")]
    public class master_twitters : global::System.Data.Objects.DataClasses.EntityObject
    {
        /// <summary>
        /// 64-bit key field behind tid; it identifies the row in the master_twitters set and is the
        /// One end that master_users and master_users_ff rows relate to. Values up to
        /// 9,223,372,036,854,775,807 fit, far past the Int32 limit of 2,147,483,647.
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
                // Key property: once the entity is attached with this key, the tracker refuses a
                // new value here, so set tid before adding the entity through
                // AddTomaster_twitters.
                this.ReportPropertyChanging("tid");
                // For a non-nullable value type SetValidValue returns the value unchanged, so 0 is
                // accepted like any other id.
                this._tid = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("tid");
            }
        }

        /// <summary>
        /// Nullable text column; null here means no value was stored, as distinct from an empty
        /// string.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _screen_name;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String screen_name
        {
            get
            {
                return this._screen_name;
            }
            set
            {
                // Raising the changing notification first lets the tracker record the old value;
                // the property name string must match the declared property exactly, or the
                // tracker cannot find the member and throws.
                this.ReportPropertyChanging("screen_name");
                // The true argument accepts null, matching IsNullable=true on the attribute; with
                // false, null would throw as it does for master_timezone.name.
                this._screen_name = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("screen_name");
            }
        }

        /// <summary>
        /// Stored separately from screen_name; both are optional strings with identical setter
        /// handling.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _name;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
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
                // No length or content check is made in this setter; any string, including an
                // empty one, is stored as given.
                this._name = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("name");
            }
        }

        /// <summary>
        /// Optional free text, with the same notify, validate, notify sequence as the other string
        /// properties.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _description;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String description
        {
            get
            {
                return this._description;
            }
            set
            {
                this.ReportPropertyChanging("description");
                this._description = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("description");
            }
        }

        /// <summary>
        /// Nullable DateTime: null means the creation time is unknown rather than
        /// DateTime.MinValue.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _created_at;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> created_at
        {
            get
            {
                return this._created_at;
            }
            set
            {
                this.ReportPropertyChanging("created_at");
                // SetValidValue on a Nullable<DateTime> returns the value as is, so no time zone
                // conversion or range check happens here and the value keeps the Kind it was
                // given.
                this._created_at = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("created_at");
            }
        }

        /// <summary>
        /// The counters are Nullable&lt;Int32&gt;, so a null count means not recorded and readers
        /// must handle it apart from 0, for example following_count ?? 0 yields 0 for a missing
        /// value.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Int32> _following_count;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Int32> following_count
        {
            get
            {
                return this._following_count;
            }
            set
            {
                this.ReportPropertyChanging("following_count");
                // Negative values are not rejected; whatever int is assigned is stored and marked
                // modified.
                this._following_count = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("following_count");
            }
        }

        /// <summary>
        /// Same nullable counter shape as following_count; the Int32 type caps it at 2,147,483,647.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Int32> _followers_count;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Int32> followers_count
        {
            get
            {
                return this._followers_count;
            }
            set
            {
                this.ReportPropertyChanging("followers_count");
                // Reported under the name followers_count, so only that member is marked modified
                // and the other counters stay unchanged.
                this._followers_count = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("followers_count");
            }
        }

        /// <summary>
        /// Another optional counter, tracked independently of status_text and status_created_at.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Int32> _status_count;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Int32> status_count
        {
            get
            {
                return this._status_count;
            }
            set
            {
                this.ReportPropertyChanging("status_count");
                // The value goes straight through SetValidValue; an overflow can only happen in
                // the caller's arithmetic before assignment, e.g. int.MaxValue + 1 in an unchecked
                // context arrives here as -2,147,483,648.
                this._status_count = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("status_count");
            }
        }

        /// <summary>
        /// Optional counter handled exactly like the other counters.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Int32> _fav_count;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Int32> fav_count
        {
            get
            {
                return this._fav_count;
            }
            set
            {
                this.ReportPropertyChanging("fav_count");
                // Each counter setter reports its own name, so the tracker flags only fav_count
                // and leaves the update for other columns unaffected.
                this._fav_count = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("fav_count");
            }
        }

        /// <summary>
        /// Optional counter; a new entity holds null here until a value is assigned, since the
        /// field has no initializer.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Int32> _listed_count;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Int32> listed_count
        {
            get
            {
                return this._listed_count;
            }
            set
            {
                this.ReportPropertyChanging("listed_count");
                // Setting several counters one after another reports each as a separate change,
                // each marked modified on its own.
                this._listed_count = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("listed_count");
            }
        }

        /// <summary>
        /// Free-form location text; optional and unchecked beyond the null rule.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _location;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String location
        {
            get
            {
                return this._location;
            }
            set
            {
                this.ReportPropertyChanging("location");
                this._location = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("location");
            }
        }

        /// <summary>
        /// Stored as a plain string; nothing in this setter checks that it parses as a URL.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _url;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String url
        {
            get
            {
                return this._url;
            }
            set
            {
                this.ReportPropertyChanging("url");
                this._url = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("url");
            }
        }

        /// <summary>
        /// Also a plain optional string, kept separate from url.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _profile_image_url;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String profile_image_url
        {
            get
            {
                return this._profile_image_url;
            }
            set
            {
                this.ReportPropertyChanging("profile_image_url");
                // The image address is kept as text only; setting it triggers no download or
                // check.
                this._profile_image_url = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("profile_image_url");
            }
        }

        /// <summary>
        /// Nullable&lt;Boolean&gt; gives three states: true, false, and null for not known.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Boolean> _is_protected;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Boolean> is_protected
        {
            get
            {
                return this._is_protected;
            }
            set
            {
                this.ReportPropertyChanging("is_protected");
                // For Nullable<bool>, SetValidValue returns the value unchanged, so null, true and
                // false are all stored as given.
                this._is_protected = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_protected");
            }
        }

        /// <summary>
        /// Same three-state flag shape as is_protected.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.Boolean> _is_verified;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.Boolean> is_verified
        {
            get
            {
                return this._is_verified;
            }
            set
            {
                this.ReportPropertyChanging("is_verified");
                this._is_verified = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("is_verified");
            }
        }

        /// <summary>
        /// Text of the latest status, paired with status_created_at below; the two are set
        /// independently, so nothing keeps them in step.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.String _status_text;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.String status_text
        {
            get
            {
                return this._status_text;
            }
            set
            {
                this.ReportPropertyChanging("status_text");
                this._status_text = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value, true);
                this.ReportPropertyChanged("status_text");
            }
        }

        /// <summary>
        /// Timestamp paired with status_text; optional like created_at.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _status_created_at;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> status_created_at
        {
            get
            {
                return this._status_created_at;
            }
            set
            {
                this.ReportPropertyChanging("status_created_at");
                this._status_created_at = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("status_created_at");
            }
        }

        /// <summary>
        /// Optional timestamp; no other setter fills it when properties change, so callers must
        /// assign it themselves.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Nullable<global::System.DateTime> _last_updated;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Data.Objects.DataClasses.EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public global::System.Nullable<global::System.DateTime> last_updated
        {
            get
            {
                return this._last_updated;
            }
            set
            {
                this.ReportPropertyChanging("last_updated");
                // To have last_updated reflect a save, assign it before SaveChanges; assigning it
                // after the save marks the entity modified again.
                this._last_updated = global::System.Data.Objects.DataClasses.StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("last_updated");
            }
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        [global::System.Xml.Serialization.XmlIgnoreAttribute()]
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        [global::System.Xml.Serialization.SoapIgnoreAttribute()]
        [global::System.Data.Objects.DataClasses.EdmRelationshipNavigationPropertyAttribute("UserModel", "FK_master_timezone_master_twitters_tzone", "master_timezone")]
        public Raltalio.DAL.master_timezone master_timezone
        {
            // Nothing is cached in this class; each read asks the relationship manager, which
            // holds the reference.
            get
            {
                // Reads the related timezone by the qualified relationship name and the target
                // role; with lazy loading on and the entity attached, an unloaded reference is
                // queried on this read, and the result is null when no timezone is linked, since
                // that end is ZeroOrOne.
                return ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_timezone>("UserModel.FK_master_timezone_master_twitters_tzone", "master_timezone").Value;
            }
            // Assigning replaces the link to the timezone, and the change is saved on SaveChanges;
            // assigning null removes the link. This type has no scalar timezone key, so this
            // reference is the only way to set the timezone.
            set
            {
                ((global::System.Data.Objects.DataClasses.IEntityWithRelationships)this).RelationshipManager.GetRelatedReference<Raltalio.DAL.master_timezone>("UserModel.FK_master_timezone_master_twitters_tzone", "master_timezone").Value = value;
            }
        }
    }
}

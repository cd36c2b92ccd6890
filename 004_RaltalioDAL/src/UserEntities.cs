/*
 * Declares the user model's schema and four relationships at assembly level, and exposes four
 * tables through an Entity Framework ObjectContext bound to the "UserEntities" container. Entity
 * types such as master_twitters resolve their navigation properties through the relationship
 * manager by the relationship names declared here, so a renamed relationship must change in both
 * places. Each table's ObjectSet is built on first read and cached in a field of the context. The
 * AddTo methods queue new rows that are written only when SaveChanges is called.
 */
[assembly: global::System.Data.Objects.DataClasses.EdmSchemaAttribute()]
[assembly: global::System.Data.Objects.DataClasses.EdmRelationshipAttribute("UserModel", "FK_master_twitters_master_users_tid", "master_twitters", global::System.Data.Metadata.Edm.RelationshipMultiplicity.One, typeof(Raltalio.DAL.master_twitters), "master_users", global::System.Data.Metadata.Edm.RelationshipMultiplicity.ZeroOrOne, typeof(Raltalio.DAL.master_users), true)]
[assembly: global::System.Data.Objects.DataClasses.EdmRelationshipAttribute("UserModel", "FK_master_users_master_users_ff_tid_auth_user", "master_users", global::System.Data.Metadata.Edm.RelationshipMultiplicity.One, typeof(Raltalio.DAL.master_users), "master_users_ff", global::System.Data.Metadata.Edm.RelationshipMultiplicity.Many, typeof(Raltalio.DAL.master_users_ff), false)]
[assembly: global::System.Data.Objects.DataClasses.EdmRelationshipAttribute("UserModel", "FK_master_twitters_master_users_ff_tid_user", "master_twitters", global::System.Data.Metadata.Edm.RelationshipMultiplicity.One, typeof(Raltalio.DAL.master_twitters), "master_users_ff", global::System.Data.Metadata.Edm.RelationshipMultiplicity.Many, typeof(Raltalio.DAL.master_users_ff), false)]
[assembly: global::System.Data.Objects.DataClasses.EdmRelationshipAttribute("UserModel", "FK_master_timezone_master_twitters_tzone", "master_timezone", global::System.Data.Metadata.Edm.RelationshipMultiplicity.ZeroOrOne, typeof(Raltalio.DAL.master_timezone), "master_twitters", global::System.Data.Metadata.Edm.RelationshipMultiplicity.Many, typeof(Raltalio.DAL.master_twitters), false)]

namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    public partial class UserEntities : global::System.Data.Objects.ObjectContext
    {
        /// <summary>
        /// Initialize a new UserEntities object.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public UserEntities(string connectionString) :
                base(connectionString, "UserEntities")
        {
            // Lazy loading lets code walk from a master_twitters entity to its master_timezone
            // without loading it explicitly, at the cost of a query on the first access of each
            // unloaded reference.
            this.ContextOptions.LazyLoadingEnabled = true;
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_twitters> master_twitters
        {
            get
            {
                // The set is built once per context instance; a new UserEntities starts with all
                // four set fields null, and the same check-then-create shape repeats below.
                if ((this._master_twitters == null))
                {
                    this._master_twitters = base.CreateObjectSet<Raltalio.DAL.master_twitters>("master_twitters");
                }
                return this._master_twitters;
            }
        }
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_twitters> _master_twitters;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_timezone> master_timezone
        {
            get
            {
                if ((this._master_timezone == null))
                {
                    this._master_timezone = base.CreateObjectSet<Raltalio.DAL.master_timezone>("master_timezone");
                }
                return this._master_timezone;
            }
        }
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_timezone> _master_timezone;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_users> master_users
        {
            get
            {
                if ((this._master_users == null))
                {
                    // The string must equal the entity set name in the container;
                    // AddTomaster_users passes the same name, so both reach the same set.
                    this._master_users = base.CreateObjectSet<Raltalio.DAL.master_users>("master_users");
                }
                return this._master_users;
            }
        }
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_users> _master_users;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_users_ff> master_users_ff
        {
            get
            {
                if ((this._master_users_ff == null))
                {
                    this._master_users_ff = base.CreateObjectSet<Raltalio.DAL.master_users_ff>("master_users_ff");
                }
                return this._master_users_ff;
            }
        }
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Data.Objects.ObjectSet<Raltalio.DAL.master_users_ff> _master_users_ff;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public void AddTomaster_twitters(Raltalio.DAL.master_twitters master_twitters)
        {
            // Adds the entity in the Added state; related objects reachable through its navigation
            // properties that are not yet tracked are added along with it.
            base.AddObject("master_twitters", master_twitters);
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public void AddTomaster_users(Raltalio.DAL.master_users master_users)
        {
            // Queues an insert into master_users that runs on the next SaveChanges call on this
            // context.
            base.AddObject("master_users", master_users);
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public void AddTomaster_users_ff(Raltalio.DAL.master_users_ff master_users_ff)
        {
            // As with the other AddTo methods, the set name string must match the one used by the
            // master_users_ff property so both work on the same set.
            base.AddObject("master_users_ff", master_users_ff);
        }
    }
}

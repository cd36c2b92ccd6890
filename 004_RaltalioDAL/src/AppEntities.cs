/*
 * Gives the application access to two credential tables through an Entity Framework ObjectContext
 * bound to the container named "AppEntities". Each table is exposed as an ObjectSet that is
 * created on first read and then cached in a private field, so repeated reads on one context
 * return the same set. New user_credentials rows are queued by AddToUserCredentials and reach the
 * database only when SaveChanges is later called on the same context.
 */
namespace Raltalio.DAL
{
    /// <summary>
    /// No Metadata Documentation available.
    /// </summary>
    public partial class AppEntities : global::System.Data.Objects.ObjectContext
    {
        /// <summary>
        /// Initialize a new AppEntities object.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public AppEntities(string connectionString) :
                base(connectionString, "AppEntities")
        {
            // With lazy loading on, navigation properties of entities tracked by this context load
            // their related rows on first access, which works only while the context is still
            // alive.
            this.ContextOptions.LazyLoadingEnabled = true;
        }

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public global::System.Data.Objects.ObjectSet<Raltalio.DAL.user_credentials> UserCredentials
        {
            get
            {
                // Null only on the first read for this context instance; the set name passed below
                // must match an entity set in the container or CreateObjectSet throws.
                if ((this._UserCredentials == null))
                {
                    this._UserCredentials = base.CreateObjectSet<Raltalio.DAL.user_credentials>("UserCredentials");
                }
                return this._UserCredentials;
            }
        }
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Data.Objects.ObjectSet<Raltalio.DAL.user_credentials> _UserCredentials;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public global::System.Data.Objects.ObjectSet<Raltalio.DAL.vendor_credentials> VendorCredentials
        {
            get
            {
                // Same create-once pattern as UserCredentials, with its own field, so each set is
                // built independently on its own first read.
                if ((this._VendorCredentials == null))
                {
                    this._VendorCredentials = base.CreateObjectSet<Raltalio.DAL.vendor_credentials>("VendorCredentials");
                }
                return this._VendorCredentials;
            }
        }
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        private global::System.Data.Objects.ObjectSet<Raltalio.DAL.vendor_credentials> _VendorCredentials;

        /// <summary>
        /// No Metadata Documentation available.
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Entity.Design.EntityClassGenerator", "4.0.0.0")]
        public void AddToUserCredentials(Raltalio.DAL.user_credentials user_credentials)
        {
            // Puts the entity into the Added state under the UserCredentials set, the same name
            // used by the property above; nothing is written until SaveChanges.
            base.AddObject("UserCredentials", user_credentials);
        }
    }
}

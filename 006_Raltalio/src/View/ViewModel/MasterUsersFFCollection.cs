/*
 * Keeps an observable list of master_users_ff entities in step with the UserEntities context
 * passed in. Inserting an item also adds it to that context, and removing one marks it deleted
 * there, so saving the context carries the list edits to the store.
 */
using System.Data.Objects;
using System.Collections.Generic;
using Raltalio.DAL; 
using Raltalio.ViewModel;

namespace Raltalio.View.ViewModel
{
    public class MasterUsersFFCollection : ObservableCollectionEx<master_users_ff>
    {
        private UserEntities _context;

        public UserEntities Context
        {
            get { return _context; }
        }

        public MasterUsersFFCollection(IEnumerable<master_users_ff> users, UserEntities context)
            : base(users)
        {
            _context = context;
        }

        protected override void InsertItem(int index, master_users_ff item)
        {
            // The context is updated first, so if it rejects the entity the list is left
            // unchanged.
            Context.AddTomaster_users_ff(item);
            base.InsertItem(index, item);
        }

        protected override void RemoveItem(int index)
        {
            // The entity is read before the base removal, because after it this index would point
            // at the next item.
            Context.DeleteObject(this[index]);
            base.RemoveItem(index);
        }

    }

}

/*
 * A collection that passes on every property change of its items as a property change of the
 * collection itself, so a listener on the collection hears about edits inside its items. It
 * subscribes to each item when it is added and unsubscribes when it is removed, replaced or
 * cleared.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Collections.Specialized;

namespace Raltalio.ViewModel
{
    public class ObservableCollectionEx<T> : System.Collections.ObjectModel.ObservableCollection<T> where T : INotifyPropertyChanged
    {

        public ObservableCollectionEx()
            : base()
        { }

        public ObservableCollectionEx(IEnumerable<T> collection)
            : base(collection)
        { Subscribe(this); }

        public ObservableCollectionEx(List<T> collection)
            : base(collection)
        { Subscribe(this); }


        protected override void OnCollectionChanged(NotifyCollectionChangedEventArgs e)
        {

            Unsubscribe(e.OldItems);
            Subscribe(e.NewItems);
            base.OnCollectionChanged(e);
        }

        protected override void ClearItems()
        {
            // A clear is reported as a reset with no old items, so the handlers are detached here,
            // before the items are dropped.
            foreach (T element in this)
                element.PropertyChanged -= ContainedElementChanged;
            base.ClearItems();
        }

        private void Subscribe(System.Collections.IList iList)
        {
            if (iList != null)
            {
                foreach (T element in iList)
                    element.PropertyChanged += ContainedElementChanged;
            }
        }

        private void Unsubscribe(System.Collections.IList iList)
        {
            if (iList != null)
            {
                foreach (T element in iList)
                    element.PropertyChanged -= ContainedElementChanged;
            }
        }

        private void ContainedElementChanged(object sender, PropertyChangedEventArgs e)
        {
            // The item's event args are passed on unchanged, so listeners see the item's property
            // name, but the sender is the collection.
            OnPropertyChanged(e);
        }


    }
}

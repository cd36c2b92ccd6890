using System;
using System.ComponentModel;
using System.Windows;

namespace Raltalio.ViewModel {
	/// <summary>
	/// Base class for all ViewModel classes in the application.
	/// It provides support for property change notifications.
	/// </summary>
	public class ViewModelBase : DependencyObject, INotifyPropertyChanged , IDisposable{
		#region Constructor

		/// <summary>
		/// Protected so only derived view models can be created.
		/// </summary>
		protected ViewModelBase() { }
		#endregion // Constructor

		#region INotifyPropertyChanged Members

		/// <summary>
		/// Raised when a property on this object has a new value.
		/// </summary>
		public event PropertyChangedEventHandler PropertyChanged;

		/// <summary>
		/// Raises this object's PropertyChanged event.
		/// </summary>
		/// <param name="propertyName">The property that has a new value.</param>
		protected virtual void OnPropertyChanged(string propertyName) {
			// A local copy keeps the null check and the call on the same delegate, even if a
			// handler unsubscribes in between.
			PropertyChangedEventHandler handler = this.PropertyChanged;
			if (handler != null) {
				var e = new PropertyChangedEventArgs(propertyName);
				handler(this, e);
			}
		}
		#endregion // INotifyPropertyChanged Members

		#region IDisposable Members

		/// <summary>
		/// Invoked when this object is being removed from the application
		/// and will be subject to garbage collection.
		/// </summary>
		public void Dispose() {
			// Calls only the virtual hook; there is no finalizer and no guard against a second
			// call.
			this.OnDispose();
		}

		/// <summary>
		/// Child classes can override this method to perform clean-up logic,
		/// such as removing event handlers.
		/// </summary>
		protected virtual void OnDispose() {
		}
		#endregion // IDisposable Members
	}
}

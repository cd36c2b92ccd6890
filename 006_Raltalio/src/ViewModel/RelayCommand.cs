using System;
using System.Windows.Input;

namespace Raltalio.ViewModel
{
    /// <summary>
    /// A command that runs the action it is built with, on the parameter as it comes.
    /// </summary>
    public class RelayCommand : RelayCommand<object>
    {
        public RelayCommand(Action<object> execute)
            : base(execute)
        {
        }
    }

    /// <summary>
    /// A command whose parameter is cast to T before the action runs. Dispose releases the action;
    /// a disposed command can no longer execute.
    /// </summary>
    public class RelayCommand<T> : ICommand, IDisposable
    {
        private Action<T> _execute;

        public RelayCommand(Action<T> execute)
        {
            if (execute == null)
                throw new ArgumentNullException("execute");
            _execute = execute;
        }

        public event EventHandler CanExecuteChanged
        {
            add { CommandManager.RequerySuggested += value; }
            remove { CommandManager.RequerySuggested -= value; }
        }

        public bool CanExecute(object parameter)
        {
            return _execute != null;
        }

        public void Execute(object parameter)
        {
            Action<T> execute = _execute;
            if (execute != null)
                execute((T)parameter);
        }

        public void Dispose()
        {
            _execute = null;
        }
    }
}

/*
 * Drives a validation step of an authorization flow against the model. Construction asks the model
 * for an authorization link at once. Validate disables the form and sends the entered value to the
 * model. The completion callback enables the form again, shows the result and raises
 * OnValidationSuccessful on success. Each request subscribes a completion handler just before the
 * call, and that handler unsubscribes itself, so the view model listens only while a request is
 * pending. Select-all and focus requests reach the view through the ITextBoxController events.
 */
using System;
using System.Linq;
using System.Windows;
using Raltalio.AttachProperties;
using Raltalio.CommonClass;
using Raltalio.DialogService;
using Raltalio.Model;

namespace Raltalio.ViewModel
{
    public class ValidationViewModel:WorkspaceViewModel,ITextBoxController
    {
        #region Events
        public event EventHandler OnMoveback;
        public event EventHandler OnValidationSuccessful;
        #endregion

        #region constructor      
        public ValidationViewModel(IDialogService dialogservice,object ownerViewModel,RaltalioModel model)
        {
            this.dialogService =dialogservice;
            this.ownerViewModel = ownerViewModel;

            this._tModelContext = model;
            // The link request starts during construction, so on success the link is opened before
            // Initialize is ever called.
            GenerateValidationLink();
        }

        public void Initialize()
        {
            // Enables input and raises SelectAll. If the view has not subscribed yet, the
            // select-all request is dropped.
            this.IsValidationFormEnabled = true;
            SelectAllCommandExec();
        }
        #endregion

        #region variables
        private IDialogService dialogService;
        private object ownerViewModel;        
        private RaltalioModel _tModelContext;
        private RelayCommand _validateCommand;
        private RelayCommand _generateValidationLinkCommand;
        private RelayCommand _backCommand;
        private string _errorText;
        private bool _IsValidationFormEnabled;
        private RelayCommand _SelectAllCommand;
        #endregion

        #region ValidateCommand
        public RelayCommand ValidateCommand
        {
            get
            {
                _validateCommand = new RelayCommand(param => Validate(param));
                return _validateCommand;
            }
            set { _validateCommand = value; }
        }

        private void Validate(object param)
        {
            this.IsValidationFormEnabled = false;
            // The status text and the disabled form tell the view a request is in flight until the
            // completion callback runs.
            this.ErrorText="validating...";

            // Subscribing before calling ValidatePin means a completion raised during that call is
            // still received.
            _tModelContext.ValidationCompleted+=new RaltalioModel.ValidationCompletedHanfler(_tModelContext_OnValidationCompleted);
            // param.ToString() becomes the value that is validated, so a null parameter throws
            // NullReferenceException here.
            _tModelContext.ValidatePin(param.ToString());
        }

        /// <summary>
        /// Runs once per Validate call and then removes itself. A new delegate for the same method
        /// on the same instance compares equal, so the removal at the end matches the handler added
        /// in Validate. On failure, the model's message is shown and the text is selected for
        /// retyping.
        /// </summary>
        private void _tModelContext_OnValidationCompleted(bool is_validated,string err_msg)
        {
            this.IsValidationFormEnabled=true;
            if(!is_validated)
            {
                this.ErrorText= err_msg;
                SelectAllCommandExec();
            }
            else
            {                
                // The success text is set before the event is raised, so subscribers that switch
                // views still find the message in place.
                this.ErrorText="Hoozah! It's Validated";

                #region raise Validation Successfull Event
                if (this.OnValidationSuccessful != null)
                    this.OnValidationSuccessful(this, new EventArgs());
                #endregion
            }

            //Detach think from event
            _tModelContext.ValidationCompleted -= new RaltalioModel.ValidationCompletedHanfler(_tModelContext_OnValidationCompleted);
        }
        #endregion

        #region GenerateValidationLink Command
        public RelayCommand GenerateValidationLinkCommand
        {
            get
            {
                _generateValidationLinkCommand = new RelayCommand(param => GenerateValidationLink());
                return _generateValidationLinkCommand;
            }
            set { _generateValidationLinkCommand = value; }
        }

        private void GenerateValidationLink()
        {
            _tModelContext.AuthorizationLinkCompleted += new RaltalioModel.AuthorizationLinkCompletedHandler(_tModelContext_OnAuthorizationLinkCompleted);
            _tModelContext.GetAuthorizationLink();
        }

        private void _tModelContext_OnAuthorizationLinkCompleted(bool is_success, string link, string err_msg)
        {
            // Unsubscribing before acting on the result keeps this handler from also firing for a
            // later link request.
            _tModelContext.AuthorizationLinkCompleted -= new RaltalioModel.AuthorizationLinkCompletedHandler(_tModelContext_OnAuthorizationLinkCompleted);

            // On success the link is passed to Process.Start. On failure, a message box owned by
            // ownerViewModel appears only when the model supplied a non-empty error text;
            // otherwise the failure passes silently.
            if (is_success)
                System.Diagnostics.Process.Start(link);
            else
                if(!string.IsNullOrEmpty(err_msg))
                    dialogService.ShowMessageBox(ownerViewModel, err_msg, Common.Vars.MessageVars.msg_Caption, MessageBoxButton.OK, MessageBoxImage.Error);
        }
        #endregion

        #region BackCommand
        public RelayCommand BackCommand
        {
            get 
            {
                _backCommand = new RelayCommand(param => Back(param));
                return _backCommand;
            }
            set { _backCommand = value; }
        }

        private void Back(object param)
        {
            // Moving back only raises the event, and subscribers decide where to go.
            if(this.OnMoveback!=null)
                this.OnMoveback(this,new EventArgs());
        }
        #endregion


        #region ErrorText
        public string ErrorText
        {
            get
            {
                return _errorText;
            }
            set
            {
                _errorText = value;
                OnPropertyChanged("ErrorText");
            }
        }
        #endregion

        #region IsValidationFormEnabled
        public bool IsValidationFormEnabled
        {
            get
            {
                return _IsValidationFormEnabled;
            }
            set
            {
                _IsValidationFormEnabled = value;
                OnPropertyChanged("IsValidationFormEnabled");
            }

        }
        #endregion
            
        #region SelectAllCommad
        public RelayCommand SelectAllCommand
        {
            get 
            {
                _SelectAllCommand = new RelayCommand(param => SelectAllCommandExec());
                return _SelectAllCommand;
            }
            set { _SelectAllCommand = value; }
        }

        private void SelectAllCommandExec()
        {
            // The event is raised only when the view has subscribed. With no subscriber, the
            // request does nothing.
            if (this.SelectAll != null)
                this.SelectAll(this);
        }

        private void FocusValidateTextBox()
        {
            if (this.Focus != null)
                this.Focus(this);
        }
        #endregion


        #region ITextBoxController Members

        /// <summary>
        /// These two events implement ITextBoxController. Through them the view model asks the view
        /// to select or focus text without holding a reference to any control.
        /// </summary>
        public event SelectAllEventHandler SelectAll;

        public event FocusEventHandler Focus;

        #endregion
    }
}

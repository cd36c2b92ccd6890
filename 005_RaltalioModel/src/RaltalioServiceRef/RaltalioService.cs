namespace Raltalio.Model.RaltalioServiceRef {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class UpdateExecCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public UpdateExecCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class RaltalioUpdateServiceClient : System.ServiceModel.ClientBase<IRaltalioUpdateService>, IRaltalioUpdateService {
        
        private System.ServiceModel.ClientBase<IRaltalioUpdateService>.BeginOperationDelegate onBeginUpdateExecDelegate;
        
        private System.ServiceModel.ClientBase<IRaltalioUpdateService>.EndOperationDelegate onEndUpdateExecDelegate;
        
        private System.Threading.SendOrPostCallback onUpdateExecCompletedDelegate;
        
        private System.EventHandler<UpdateExecCompletedEventArgs> updateExecCompletedHandler;
        
        /// <remarks/>
        public RaltalioUpdateServiceClient() {
        }
        
        /// <remarks/>
        public RaltalioUpdateServiceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        /// <remarks/>
        public RaltalioUpdateServiceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public RaltalioUpdateServiceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public RaltalioUpdateServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        /// <remarks/>
        public event System.EventHandler<UpdateExecCompletedEventArgs> UpdateExecCompleted {
            add {
                System.EventHandler<UpdateExecCompletedEventArgs> inValue = this.updateExecCompletedHandler;
                System.EventHandler<UpdateExecCompletedEventArgs> prevValue;
                do {
                    prevValue = inValue;
                    System.EventHandler<UpdateExecCompletedEventArgs> newValue = ((System.EventHandler<UpdateExecCompletedEventArgs>)(global::System.Delegate.Combine(prevValue, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange(ref this.updateExecCompletedHandler, newValue, prevValue);
                }
                while ((inValue != prevValue));
            }
            remove {
                System.EventHandler<UpdateExecCompletedEventArgs> inValue = this.updateExecCompletedHandler;
                System.EventHandler<UpdateExecCompletedEventArgs> prevValue;
                do {
                    prevValue = inValue;
                    System.EventHandler<UpdateExecCompletedEventArgs> newValue = ((System.EventHandler<UpdateExecCompletedEventArgs>)(global::System.Delegate.Remove(prevValue, value)));
                    inValue = global::System.Threading.Interlocked.CompareExchange(ref this.updateExecCompletedHandler, newValue, prevValue);
                }
                while ((inValue != prevValue));
            }
        }
        
        /// <remarks/>
        public bool UpdateExec(string updater_path, string target_path) {
            return base.Channel.UpdateExec(updater_path, target_path);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginUpdateExec(string updater_path, string target_path, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateExec(updater_path, target_path, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public bool EndUpdateExec(System.IAsyncResult result) {
            return base.Channel.EndUpdateExec(result);
        }
        
        private System.IAsyncResult OnBeginUpdateExec(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string updater_path = ((string)(inValues[0]));
            string target_path = ((string)(inValues[1]));
            return this.BeginUpdateExec(updater_path, target_path, callback, asyncState);
        }
        
        private object[] OnEndUpdateExec(System.IAsyncResult result) {
            bool retVal = this.EndUpdateExec(result);
            return (new object[] {
                        retVal});
        }
        
        private void OnUpdateExecCompleted(object state) {
            if ((this.updateExecCompletedHandler != null)) {
                System.ServiceModel.ClientBase<IRaltalioUpdateService>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<IRaltalioUpdateService>.InvokeAsyncCompletedEventArgs)(state));
                this.updateExecCompletedHandler(this, new UpdateExecCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void UpdateExecAsync(string updater_path, string target_path) {
            this.UpdateExecAsync(updater_path, target_path, null);
        }
        
        /// <remarks/>
        public void UpdateExecAsync(string updater_path, string target_path, object userState) {
            if ((this.onBeginUpdateExecDelegate == null)) {
                this.onBeginUpdateExecDelegate = new System.ServiceModel.ClientBase<IRaltalioUpdateService>.BeginOperationDelegate(this.OnBeginUpdateExec);
            }
            if ((this.onEndUpdateExecDelegate == null)) {
                this.onEndUpdateExecDelegate = new System.ServiceModel.ClientBase<IRaltalioUpdateService>.EndOperationDelegate(this.OnEndUpdateExec);
            }
            if ((this.onUpdateExecCompletedDelegate == null)) {
                this.onUpdateExecCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateExecCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateExecDelegate, new object[] {
                        updater_path,
                        target_path}, this.onEndUpdateExecDelegate, this.onUpdateExecCompletedDelegate, userState);
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="Common.LookupCollectionType", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    public enum CommonLookupCollectionType : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        AutoFollowBack = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        AutoUnFollow = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        AutoFF = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Normal = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        PanelAFB = 4,
    }
}

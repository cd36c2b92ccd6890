namespace Raltalio.Model.RaltalioServiceRef {
    using System.Runtime.Serialization;
    using System;
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="OAuthCredentials", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    [System.SerializableAttribute()]
    public partial class OAuthCredentials : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ConsumerKeyField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ConsumerSecretField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DBPathField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OAuthCallbackURLField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OAuthTokenField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OAuthTokenSecretField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OAuthVerifierField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private long tUserIdField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string tUserScreenNameField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ConsumerKey {
            get {
                return this.ConsumerKeyField;
            }
            set {
                if ((object.ReferenceEquals(this.ConsumerKeyField, value) != true)) {
                    this.ConsumerKeyField = value;
                    this.RaisePropertyChanged("ConsumerKey");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ConsumerSecret {
            get {
                return this.ConsumerSecretField;
            }
            set {
                if ((object.ReferenceEquals(this.ConsumerSecretField, value) != true)) {
                    this.ConsumerSecretField = value;
                    this.RaisePropertyChanged("ConsumerSecret");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string DBPath {
            get {
                return this.DBPathField;
            }
            set {
                if ((object.ReferenceEquals(this.DBPathField, value) != true)) {
                    this.DBPathField = value;
                    this.RaisePropertyChanged("DBPath");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string OAuthCallbackURL {
            get {
                return this.OAuthCallbackURLField;
            }
            set {
                if ((object.ReferenceEquals(this.OAuthCallbackURLField, value) != true)) {
                    this.OAuthCallbackURLField = value;
                    this.RaisePropertyChanged("OAuthCallbackURL");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string OAuthToken {
            get {
                return this.OAuthTokenField;
            }
            set {
                if ((object.ReferenceEquals(this.OAuthTokenField, value) != true)) {
                    this.OAuthTokenField = value;
                    this.RaisePropertyChanged("OAuthToken");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string OAuthTokenSecret {
            get {
                return this.OAuthTokenSecretField;
            }
            set {
                if ((object.ReferenceEquals(this.OAuthTokenSecretField, value) != true)) {
                    this.OAuthTokenSecretField = value;
                    this.RaisePropertyChanged("OAuthTokenSecret");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string OAuthVerifier {
            get {
                return this.OAuthVerifierField;
            }
            set {
                if ((object.ReferenceEquals(this.OAuthVerifierField, value) != true)) {
                    this.OAuthVerifierField = value;
                    this.RaisePropertyChanged("OAuthVerifier");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public long tUserId {
            get {
                return this.tUserIdField;
            }
            set {
                if ((this.tUserIdField.Equals(value) != true)) {
                    this.tUserIdField = value;
                    this.RaisePropertyChanged("tUserId");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string tUserScreenName {
            get {
                return this.tUserScreenNameField;
            }
            set {
                if ((object.ReferenceEquals(this.tUserScreenNameField, value) != true)) {
                    this.tUserScreenNameField = value;
                    this.RaisePropertyChanged("tUserScreenName");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ReturnOAuthString", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    [System.SerializableAttribute()]
    public partial class ReturnOAuthString : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.OAuthCredentials OAuthObjectField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string UserDataField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.OAuthCredentials OAuthObject {
            get {
                return this.OAuthObjectField;
            }
            set {
                if ((object.ReferenceEquals(this.OAuthObjectField, value) != true)) {
                    this.OAuthObjectField = value;
                    this.RaisePropertyChanged("OAuthObject");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string UserData {
            get {
                return this.UserDataField;
            }
            set {
                if ((object.ReferenceEquals(this.UserDataField, value) != true)) {
                    this.UserDataField = value;
                    this.RaisePropertyChanged("UserData");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ReturnLookupScreenName", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    [System.SerializableAttribute()]
    public partial class ReturnLookupScreenName : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Collections.Generic.List<string> InitialCollectionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.CommonLookupCollectionType LookupCollectionTypeField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterUser> ResultField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.CommonLookupType TypeField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Collections.Generic.List<string> InitialCollection {
            get {
                return this.InitialCollectionField;
            }
            set {
                if ((object.ReferenceEquals(this.InitialCollectionField, value) != true)) {
                    this.InitialCollectionField = value;
                    this.RaisePropertyChanged("InitialCollection");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.CommonLookupCollectionType LookupCollectionType {
            get {
                return this.LookupCollectionTypeField;
            }
            set {
                if ((this.LookupCollectionTypeField.Equals(value) != true)) {
                    this.LookupCollectionTypeField = value;
                    this.RaisePropertyChanged("LookupCollectionType");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterUser> Result {
            get {
                return this.ResultField;
            }
            set {
                if ((object.ReferenceEquals(this.ResultField, value) != true)) {
                    this.ResultField = value;
                    this.RaisePropertyChanged("Result");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.CommonLookupType Type {
            get {
                return this.TypeField;
            }
            set {
                if ((this.TypeField.Equals(value) != true)) {
                    this.TypeField = value;
                    this.RaisePropertyChanged("Type");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="ReturnLookupUserId", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    [System.SerializableAttribute()]
    public partial class ReturnLookupUserId : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterUser> ResultField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.CommonLookupType TypeField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.Collections.Generic.List<Raltalio.Model.RaltalioServiceRef.TwitterUser> Result {
            get {
                return this.ResultField;
            }
            set {
                if ((object.ReferenceEquals(this.ResultField, value) != true)) {
                    this.ResultField = value;
                    this.RaisePropertyChanged("Result");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.CommonLookupType Type {
            get {
                return this.TypeField;
            }
            set {
                if ((this.TypeField.Equals(value) != true)) {
                    this.TypeField = value;
                    this.RaisePropertyChanged("Type");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="Common.LookupType", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    public enum CommonLookupType : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ScreenNames = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        UserIds = 1,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="Common.DeliveryDevice", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    public enum CommonDeliveryDevice : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        @false = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        sms = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        none = 2,
    }
}

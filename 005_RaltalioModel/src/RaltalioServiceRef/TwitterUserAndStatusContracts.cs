namespace Raltalio.Model.RaltalioServiceRef {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="TwitterUser", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    [System.SerializableAttribute()]
    public class TwitterUser : object, System.ComponentModel.INotifyPropertyChanged, System.Runtime.Serialization.IExtensibleDataObject {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime CreatedAtField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DescriptionField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int FavoritesCountField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int FollowersCountField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int FriendsCountField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private long IDField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsFollowRequestSentField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsFollowingField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsGeoEnabledField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsProtectedField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsVerifiedField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string LanguageField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int ListedCountField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string LocationField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.CommonDeliveryDevice NotificationsField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.Color ProfileBackgroundColorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProfileBackgroundImageUrlField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool ProfileBackgroundTileField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ProfileImageUrlField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.Color ProfileLinkColorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.Color ProfileSidebarBorderColorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.Color ProfileSidebarFillColorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.Color ProfileTextColorField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool ProfileUseBackgroundImageField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string ScreenNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.TwitterStatus StatusField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int StatusesCountField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TimeZoneField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int UTCOffsetField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string UrlField;
        
        private System.ComponentModel.PropertyChangedEventHandler propertyChangedField;
        
        public TwitterUser() {
        }
        
        [System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime CreatedAt {
            get {
                return this.CreatedAtField;
            }
            set {
                if ((this.CreatedAtField.Equals(value) != true)) {
                    this.CreatedAtField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1307));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Description {
            get {
                return this.DescriptionField;
            }
            set {
                if ((object.ReferenceEquals(this.DescriptionField, value) != true)) {
                    this.DescriptionField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1326));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int FavoritesCount {
            get {
                return this.FavoritesCountField;
            }
            set {
                if ((this.FavoritesCountField.Equals(value) != true)) {
                    this.FavoritesCountField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1349));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int FollowersCount {
            get {
                return this.FollowersCountField;
            }
            set {
                if ((this.FollowersCountField.Equals(value) != true)) {
                    this.FollowersCountField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1378));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int FriendsCount {
            get {
                return this.FriendsCountField;
            }
            set {
                if ((this.FriendsCountField.Equals(value) != true)) {
                    this.FriendsCountField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1407));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public long ID {
            get {
                return this.IDField;
            }
            set {
                if ((this.IDField.Equals(value) != true)) {
                    this.IDField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1432));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsFollowRequestSent {
            get {
                return this.IsFollowRequestSentField;
            }
            set {
                if ((this.IsFollowRequestSentField.Equals(value) != true)) {
                    this.IsFollowRequestSentField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1437));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsFollowing {
            get {
                return this.IsFollowingField;
            }
            set {
                if ((this.IsFollowingField.Equals(value) != true)) {
                    this.IsFollowingField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1476));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsGeoEnabled {
            get {
                return this.IsGeoEnabledField;
            }
            set {
                if ((this.IsGeoEnabledField.Equals(value) != true)) {
                    this.IsGeoEnabledField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1499));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsProtected {
            get {
                return this.IsProtectedField;
            }
            set {
                if ((this.IsProtectedField.Equals(value) != true)) {
                    this.IsProtectedField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1524));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsVerified {
            get {
                return this.IsVerifiedField;
            }
            set {
                if ((this.IsVerifiedField.Equals(value) != true)) {
                    this.IsVerifiedField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1547));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Language {
            get {
                return this.LanguageField;
            }
            set {
                if ((object.ReferenceEquals(this.LanguageField, value) != true)) {
                    this.LanguageField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1568));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int ListedCount {
            get {
                return this.ListedCountField;
            }
            set {
                if ((this.ListedCountField.Equals(value) != true)) {
                    this.ListedCountField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1585));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Location {
            get {
                return this.LocationField;
            }
            set {
                if ((object.ReferenceEquals(this.LocationField, value) != true)) {
                    this.LocationField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1608));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1625));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.CommonDeliveryDevice Notifications {
            get {
                return this.NotificationsField;
            }
            set {
                if ((this.NotificationsField.Equals(value) != true)) {
                    this.NotificationsField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1634));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.Color ProfileBackgroundColor {
            get {
                return this.ProfileBackgroundColorField;
            }
            set {
                if ((this.ProfileBackgroundColorField.Equals(value) != true)) {
                    this.ProfileBackgroundColorField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1661));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ProfileBackgroundImageUrl {
            get {
                return this.ProfileBackgroundImageUrlField;
            }
            set {
                if ((object.ReferenceEquals(this.ProfileBackgroundImageUrlField, value) != true)) {
                    this.ProfileBackgroundImageUrlField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1706));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool ProfileBackgroundTile {
            get {
                return this.ProfileBackgroundTileField;
            }
            set {
                if ((this.ProfileBackgroundTileField.Equals(value) != true)) {
                    this.ProfileBackgroundTileField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1757));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ProfileImageUrl {
            get {
                return this.ProfileImageUrlField;
            }
            set {
                if ((object.ReferenceEquals(this.ProfileImageUrlField, value) != true)) {
                    this.ProfileImageUrlField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1800));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.Color ProfileLinkColor {
            get {
                return this.ProfileLinkColorField;
            }
            set {
                if ((this.ProfileLinkColorField.Equals(value) != true)) {
                    this.ProfileLinkColorField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1831));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.Color ProfileSidebarBorderColor {
            get {
                return this.ProfileSidebarBorderColorField;
            }
            set {
                if ((this.ProfileSidebarBorderColorField.Equals(value) != true)) {
                    this.ProfileSidebarBorderColorField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1864));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.Color ProfileSidebarFillColor {
            get {
                return this.ProfileSidebarFillColorField;
            }
            set {
                if ((this.ProfileSidebarFillColorField.Equals(value) != true)) {
                    this.ProfileSidebarFillColorField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1915));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.Color ProfileTextColor {
            get {
                return this.ProfileTextColorField;
            }
            set {
                if ((this.ProfileTextColorField.Equals(value) != true)) {
                    this.ProfileTextColorField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1962));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool ProfileUseBackgroundImage {
            get {
                return this.ProfileUseBackgroundImageField;
            }
            set {
                if ((this.ProfileUseBackgroundImageField.Equals(value) != true)) {
                    this.ProfileUseBackgroundImageField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(1995));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string ScreenName {
            get {
                return this.ScreenNameField;
            }
            set {
                if ((object.ReferenceEquals(this.ScreenNameField, value) != true)) {
                    this.ScreenNameField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2046));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.TwitterStatus Status {
            get {
                return this.StatusField;
            }
            set {
                if ((object.ReferenceEquals(this.StatusField, value) != true)) {
                    this.StatusField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2067));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int StatusesCount {
            get {
                return this.StatusesCountField;
            }
            set {
                if ((this.StatusesCountField.Equals(value) != true)) {
                    this.StatusesCountField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2080));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string TimeZone {
            get {
                return this.TimeZoneField;
            }
            set {
                if ((object.ReferenceEquals(this.TimeZoneField, value) != true)) {
                    this.TimeZoneField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2107));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int UTCOffset {
            get {
                return this.UTCOffsetField;
            }
            set {
                if ((this.UTCOffsetField.Equals(value) != true)) {
                    this.UTCOffsetField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2124));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Url {
            get {
                return this.UrlField;
            }
            set {
                if ((object.ReferenceEquals(this.UrlField, value) != true)) {
                    this.UrlField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2143));
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                System.ComponentModel.PropertyChangedEventHandler h2;
                System.ComponentModel.PropertyChangedEventHandler h1 = this.propertyChangedField;
                do {
                    h2 = h1;
                    System.ComponentModel.PropertyChangedEventHandler h3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(h2, value)));
                    h1 = System.Threading.Interlocked.CompareExchange<System.ComponentModel.PropertyChangedEventHandler>(ref this.propertyChangedField, h3, h2);
                }
                    while ((h1 != h2));
            }
            remove {
                System.ComponentModel.PropertyChangedEventHandler h2;
                System.ComponentModel.PropertyChangedEventHandler h1 = this.propertyChangedField;
                do {
                    h2 = h1;
                    System.ComponentModel.PropertyChangedEventHandler h3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(h2, value)));
                    h1 = System.Threading.Interlocked.CompareExchange<System.ComponentModel.PropertyChangedEventHandler>(ref this.propertyChangedField, h3, h2);
                }
                    while ((h1 != h2));
            }
        }
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler handler = this.propertyChangedField;
            if ((handler != null)) {
                handler.Invoke(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="Color", Namespace="http://schemas.datacontract.org/2004/07/System.Windows.Media")]
    [System.SerializableAttribute()]
    public struct Color : System.ComponentModel.INotifyPropertyChanged, System.Runtime.Serialization.IExtensibleDataObject {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte AField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte BField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte GField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private byte RField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private float ScAField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private float ScBField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private float ScGField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private float ScRField;
        
        private System.ComponentModel.PropertyChangedEventHandler propertyChangedField;
        
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get {
                return this.extensionDataField;
            }
            set {
                this.extensionDataField = value;
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte A {
            get {
                return this.AField;
            }
            set {
                if ((this.AField.Equals(value) != true)) {
                    this.AField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2150));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte B {
            get {
                return this.BField;
            }
            set {
                if ((this.BField.Equals(value) != true)) {
                    this.BField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2153));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte G {
            get {
                return this.GField;
            }
            set {
                if ((this.GField.Equals(value) != true)) {
                    this.GField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2156));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public byte R {
            get {
                return this.RField;
            }
            set {
                if ((this.RField.Equals(value) != true)) {
                    this.RField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2159));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public float ScA {
            get {
                return this.ScAField;
            }
            set {
                if ((this.ScAField.Equals(value) != true)) {
                    this.ScAField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2162));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public float ScB {
            get {
                return this.ScBField;
            }
            set {
                if ((this.ScBField.Equals(value) != true)) {
                    this.ScBField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2169));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public float ScG {
            get {
                return this.ScGField;
            }
            set {
                if ((this.ScGField.Equals(value) != true)) {
                    this.ScGField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2176));
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public float ScR {
            get {
                return this.ScRField;
            }
            set {
                if ((this.ScRField.Equals(value) != true)) {
                    this.ScRField = value;
                    this.RaisePropertyChanged(global::Raltalio.Obfuscation.StringTable.Get(2183));
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged {
            add {
                System.ComponentModel.PropertyChangedEventHandler h2;
                System.ComponentModel.PropertyChangedEventHandler h1 = this.propertyChangedField;
                do {
                    h2 = h1;
                    System.ComponentModel.PropertyChangedEventHandler h3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Combine(h2, value)));
                    h1 = System.Threading.Interlocked.CompareExchange<System.ComponentModel.PropertyChangedEventHandler>(ref this.propertyChangedField, h3, h2);
                }
                    while ((h1 != h2));
            }
            remove {
                System.ComponentModel.PropertyChangedEventHandler h2;
                System.ComponentModel.PropertyChangedEventHandler h1 = this.propertyChangedField;
                do {
                    h2 = h1;
                    System.ComponentModel.PropertyChangedEventHandler h3 = ((System.ComponentModel.PropertyChangedEventHandler)(System.Delegate.Remove(h2, value)));
                    h1 = System.Threading.Interlocked.CompareExchange<System.ComponentModel.PropertyChangedEventHandler>(ref this.propertyChangedField, h3, h2);
                }
                    while ((h1 != h2));
            }
        }
        
        private void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler handler = this.propertyChangedField;
            if ((handler != null)) {
                handler.Invoke(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="TwitterStatus", Namespace="http://schemas.datacontract.org/2004/07/RaltalioService.DataContracts")]
    [System.SerializableAttribute()]
    public partial class TwitterStatus : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime CreatedAtField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private long IDField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string InReplyToScreenNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private long InReplyToStatusIdField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private long InReplyToUserIdField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsFavoritedField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsRetweetedField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsTruncatedField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private int RetweetedCountField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SourceNameField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SourceURLField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TextField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Raltalio.Model.RaltalioServiceRef.TwitterUser UserField;
        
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
        public System.DateTime CreatedAt {
            get {
                return this.CreatedAtField;
            }
            set {
                if ((this.CreatedAtField.Equals(value) != true)) {
                    this.CreatedAtField = value;
                    this.RaisePropertyChanged("CreatedAt");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public long ID {
            get {
                return this.IDField;
            }
            set {
                if ((this.IDField.Equals(value) != true)) {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string InReplyToScreenName {
            get {
                return this.InReplyToScreenNameField;
            }
            set {
                if ((object.ReferenceEquals(this.InReplyToScreenNameField, value) != true)) {
                    this.InReplyToScreenNameField = value;
                    this.RaisePropertyChanged("InReplyToScreenName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public long InReplyToStatusId {
            get {
                return this.InReplyToStatusIdField;
            }
            set {
                if ((this.InReplyToStatusIdField.Equals(value) != true)) {
                    this.InReplyToStatusIdField = value;
                    this.RaisePropertyChanged("InReplyToStatusId");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public long InReplyToUserId {
            get {
                return this.InReplyToUserIdField;
            }
            set {
                if ((this.InReplyToUserIdField.Equals(value) != true)) {
                    this.InReplyToUserIdField = value;
                    this.RaisePropertyChanged("InReplyToUserId");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsFavorited {
            get {
                return this.IsFavoritedField;
            }
            set {
                if ((this.IsFavoritedField.Equals(value) != true)) {
                    this.IsFavoritedField = value;
                    this.RaisePropertyChanged("IsFavorited");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsRetweeted {
            get {
                return this.IsRetweetedField;
            }
            set {
                if ((this.IsRetweetedField.Equals(value) != true)) {
                    this.IsRetweetedField = value;
                    this.RaisePropertyChanged("IsRetweeted");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsTruncated {
            get {
                return this.IsTruncatedField;
            }
            set {
                if ((this.IsTruncatedField.Equals(value) != true)) {
                    this.IsTruncatedField = value;
                    this.RaisePropertyChanged("IsTruncated");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public int RetweetedCount {
            get {
                return this.RetweetedCountField;
            }
            set {
                if ((this.RetweetedCountField.Equals(value) != true)) {
                    this.RetweetedCountField = value;
                    this.RaisePropertyChanged("RetweetedCount");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string SourceName {
            get {
                return this.SourceNameField;
            }
            set {
                if ((object.ReferenceEquals(this.SourceNameField, value) != true)) {
                    this.SourceNameField = value;
                    this.RaisePropertyChanged("SourceName");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string SourceURL {
            get {
                return this.SourceURLField;
            }
            set {
                if ((object.ReferenceEquals(this.SourceURLField, value) != true)) {
                    this.SourceURLField = value;
                    this.RaisePropertyChanged("SourceURL");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public string Text {
            get {
                return this.TextField;
            }
            set {
                if ((object.ReferenceEquals(this.TextField, value) != true)) {
                    this.TextField = value;
                    this.RaisePropertyChanged("Text");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute()]
        public Raltalio.Model.RaltalioServiceRef.TwitterUser User {
            get {
                return this.UserField;
            }
            set {
                if ((object.ReferenceEquals(this.UserField, value) != true)) {
                    this.UserField = value;
                    this.RaisePropertyChanged("User");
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
}

/*
 * Serializable snapshot of a user profile, filled by the service's conversion code and returned by
 * its user, follow and show operations. It holds counts, flags, strings, WPF colours and a nested
 * TwitterStatus. Every member is a simple get/set pass-through with no validation or derived
 * values, so the object carries exactly what the conversion puts in it.
 */
using System;
using System.Runtime.Serialization;
using System.Windows.Media;

namespace RaltalioService.DataContracts
{
    /// <summary>
    /// Every property is a DataMember under its own name, so the property names, not the field
    /// names, define the serialized form.
    /// </summary>
    [DataContract]
    public class TwitterUser
    {
        /// <summary>
        /// DateTime is a value type, so an unset creation time serializes as DateTime.MinValue
        /// instead of being left out.
        /// </summary>
        private DateTime _CreatedAt;
        private string _Description;
        private int _FavoritesCount;
        private int _FollowersCount;
        private int _FriendsCount;
        /// <summary>
        /// This is a 64-bit id, the same long type used by the service's lookup, show, follow and
        /// timeline methods.
        /// </summary>
        private Int64 _ID;
        /// <summary>
        /// Flags default to false when never set, so an unset flag reads the same as a real false.
        /// </summary>
        private bool _IsFollowRequestSent;
        private bool _IsFollowing;
        private bool _IsGeoEnabled;
        private bool _IsProtected;
        private bool _IsVerified;
        private string _Language;
        private int _ListedCount;
        private string _Location;
        private string _Name;
        /// <summary>
        /// This is the backing field for the property named Notifications. The serialized name
        /// comes from that property, so renaming only the field leaves the wire form unchanged.
        /// </summary>
        private Common.DeliveryDevice _Notification;
        /// <summary>
        /// Colours are System.Windows.Media.Color structs, the same type UpdateProfileColors takes,
        /// so a value read here can be passed straight back to that method.
        /// </summary>
        private System.Windows.Media.Color _ProfileBackgroundColor;
        /// <summary>
        /// Image and profile URLs are plain strings with no format check.
        /// </summary>
        private string _ProfileBackgroundImageUrl;
        private bool _ProfileBackgroundTile;
        private string _ProfileImageUrl;
        private System.Windows.Media.Color _ProfileLinkColor;
        private System.Windows.Media.Color _ProfileSidebarBorderColor;
        private System.Windows.Media.Color _ProfileSidebarFillColor;
        private System.Windows.Media.Color _ProfileTextColor;
        private bool _ProfileUseBackgroundImage;
        private string _ScreenName;
        /// <summary>
        /// The nested status stays null when nothing assigns it, so readers must check it before
        /// use.
        /// </summary>
        private TwitterStatus _Status;
        private int _StatusesCount;
        private string _TimeZone;
        /// <summary>
        /// The offset and the counts are ints that default to 0 when unset, which looks the same as
        /// a real 0 after serialization.
        /// </summary>
        private int _UTCOffset;
        private string _Url;

        [DataMember]
        public DateTime CreatedAt { get { return _CreatedAt; } set { _CreatedAt = value; } }

        [DataMember]
        public string Description { get { return _Description; } set { _Description = value; } }

        [DataMember]
        public int FavoritesCount { get { return _FavoritesCount; } set { _FavoritesCount = value; } }

        [DataMember]
        public int FollowersCount { get { return _FollowersCount; } set { _FollowersCount = value; } }

        [DataMember]
        public int FriendsCount { get { return _FriendsCount; } set { _FriendsCount = value; } }

        [DataMember]
        public Int64 ID { get { return _ID; } set { _ID = value; } }

        [DataMember]
        public bool IsFollowRequestSent { get { return _IsFollowRequestSent; } set { _IsFollowRequestSent = value; } }

        [DataMember]
        public bool IsFollowing { get { return _IsFollowing; } set { _IsFollowing = value; } }

        [DataMember]
        public bool IsGeoEnabled { get { return _IsGeoEnabled; } set { _IsGeoEnabled = value; } }

        [DataMember]
        public bool IsProtected { get { return _IsProtected; } set { _IsProtected = value; } }

        [DataMember]
        public bool IsVerified { get { return _IsVerified; } set { _IsVerified = value; } }

        [DataMember]
        public string Language { get { return _Language; } set { _Language = value; } }

        [DataMember]
        public int ListedCount { get { return _ListedCount; } set { _ListedCount = value; } }

        [DataMember]
        public string Location { get { return _Location; } set { _Location = value; } }

        [DataMember]
        public string Name { get { return _Name; } set { _Name = value; } }

        [DataMember]
        public Common.DeliveryDevice Notifications { get { return _Notification; } set { _Notification = value; } }

        [DataMember]
        public System.Windows.Media.Color ProfileBackgroundColor { get { return _ProfileBackgroundColor; } set { _ProfileBackgroundColor = value; } }

        [DataMember]
        public string ProfileBackgroundImageUrl { get { return _ProfileBackgroundImageUrl; } set { _ProfileBackgroundImageUrl = value; } }

        [DataMember]
        public bool ProfileBackgroundTile { get { return _ProfileBackgroundTile; } set { _ProfileBackgroundTile = value; } }

        [DataMember]
        public string ProfileImageUrl { get { return _ProfileImageUrl; } set { _ProfileImageUrl = value; } }

        [DataMember]
        public System.Windows.Media.Color ProfileLinkColor { get { return _ProfileLinkColor; } set { _ProfileLinkColor = value; } }

        [DataMember]
        public System.Windows.Media.Color ProfileSidebarBorderColor { get { return _ProfileSidebarBorderColor; } set { _ProfileSidebarBorderColor = value; } }

        [DataMember]
        public System.Windows.Media.Color ProfileSidebarFillColor { get { return _ProfileSidebarFillColor; } set { _ProfileSidebarFillColor = value; } }

        [DataMember]
        public System.Windows.Media.Color ProfileTextColor { get { return _ProfileTextColor; } set { _ProfileTextColor = value; } }

        [DataMember]
        public bool ProfileUseBackgroundImage { get { return _ProfileUseBackgroundImage; } set { _ProfileUseBackgroundImage = value; } }

        [DataMember]
        public string ScreenName { get { return _ScreenName; } set { _ScreenName = value; } }

        /// <summary>
        /// Serializing a user also serializes the whole nested status object.
        /// </summary>
        [DataMember]
        public TwitterStatus Status { get { return _Status; } set { _Status = value; } }

        [DataMember]
        public int StatusesCount { get { return _StatusesCount; } set { _StatusesCount = value; } }

        [DataMember]
        public string TimeZone { get { return _TimeZone; } set { _TimeZone = value; } }

        [DataMember]
        public int UTCOffset { get { return _UTCOffset; } set { _UTCOffset = value; } }

        [DataMember]
        public string Url { get { return _Url; } set { _Url = value; } }

    }
}

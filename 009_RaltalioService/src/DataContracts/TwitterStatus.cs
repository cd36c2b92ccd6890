using System;
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
  /// <summary>
  /// Twitter status data object with which to update status
  /// </summary>
  public class TwitterStatus
  {
    /// <summary>
    /// Backing fields for the serialized status; each is exposed through a matching DataMember
    /// property.
    /// </summary>
    private DateTime _CreatedAt;
    private long _ID;
    private string _InReplyToScreenName;
    private long _InReplyToStatusId;
    private long _InReplyToUserId;
    private bool _IsFavorited;
    private bool _IsTruncated;
    private string _SourceName;
    private string _SourceURL;
    private string _Text;
    /// <summary>
    /// Nested user, converted separately in Cast; it may be null when the source status has no
    /// user.
    /// </summary>
    private TwitterUser _User;
    private bool _IsRetweeted;
    /// <summary>
    /// Count of retweets as an int, copied as-is in both directions by Cast.
    /// </summary>
    private int _RetweetedCount;

    /// <summary>
    /// Twitter account CreatedAt date
    /// </summary>
    [DataMember]
    public DateTime CreatedAt
    {
      get { return _CreatedAt; }
      set { _CreatedAt = value; }
    }

    /// <summary>
    /// Twitter ID for the Tweet
    /// </summary>
    [DataMember]
    public long ID
    {
      get { return _ID; }
      set { _ID = value; }
    }

    /// <summary>
    /// Twitter account InReplyToScreenName
    /// </summary>
    [DataMember]
    public string InReplyToScreenName
    {
      get { return _InReplyToScreenName; }
      set { _InReplyToScreenName = value; }
    }

    /// <summary>
    /// Twitter status ID that is a reply to
    /// </summary>
    [DataMember]
    public long InReplyToStatusId
    {
      get { return _InReplyToStatusId; }
      set { _InReplyToStatusId = value; }
    }

    /// <summary>
    /// Twitter user ID that is a reply to
    /// </summary>
    [DataMember]
    public long InReplyToUserId
    {
      get { return _InReplyToUserId; }
      set { _InReplyToUserId = value; }
    }

    /// <summary>
    /// If user has marked this Tweet as a Fav (true) and false otherwise
    /// </summary>
    [DataMember]
    public bool IsFavorited
    {
      get { return _IsFavorited; }
      set { _IsFavorited = value; }
    }

    /// <summary>
    /// Twitter status IsTruncated  (Tweet is over 140 characters)
    /// </summary>
    [DataMember]
    public bool IsTruncated
    {
      get { return _IsTruncated; }
      set { _IsTruncated = value; }
    }

    /// <summary>
    /// Twitter account SourceName where status initiated (most often an API)
    /// </summary>
    [DataMember]
    public string SourceName
    {
      get { return _SourceName; }
      set { _SourceName = value; }
    }

    /// <summary>
    /// Twitter account SourceURL where status initiated (most often an API)
    /// </summary>
    [DataMember]
    public string SourceURL
    {
      get { return _SourceURL; }
      set { _SourceURL = value; }
    }

    /// <summary>
    /// Twitter account Text (140 characters)
    /// </summary>
    [DataMember]
    public string Text
    {
      // No length limit is enforced on Text in this class.
      get { return _Text; }
      set { _Text = value; }
    }

    /// <summary>
    /// Twitter account User object (a TwitterUser type)
    /// </summary>
    [DataMember]
    public TwitterUser User
    {
      get { return _User; }
      set { _User = value; }
    }

    /// <summary>
    /// Gets or sets if is retweeted.
    /// </summary>
    /// <value>If is retweeted.</value>
    [DataMember]
    public bool IsRetweeted
    {
      get { return _IsRetweeted; }
      set { _IsRetweeted = value; }
    }

    /// <summary>
    /// Gets or sets the number of Times Status was retweeted.
    /// </summary>
    /// <value>Retweeted count.</value>
    [DataMember]
    public int RetweetedCount
    {
      get { return _RetweetedCount; }
      set { _RetweetedCount = value; }
    }

    
  }
}

/*
 * Converts each TLiB model the service uses into its DataContracts counterpart and back, with one
 * overload pair per type, by creating a new target object and assigning fields across. Users and
 * statuses nest each other, so CastToTwitterUser and CastToTwitterStatus call one another until a
 * null Status or User ends the chain. The list, lookup and OAuth wrapper converters reuse the
 * single-item converters. Enums cross through their integer values with Enum.ToObject, so the two
 * enum sets must keep matching member order for values to keep their meaning.
 */
using System;
using System.Collections.Generic;

namespace RaltalioService
{
  internal static class Cast
  {
    /// <summary>
    /// Builds a TLiB credential object. A null DBPath, OAuthToken or OAuthTokenSecret becomes an
    /// empty string, a null callback URL becomes "oob", the OAuth 1.0a out-of-band value, and a
    /// null tUserId becomes 0. ConsumerKey, ConsumerSecret, OAuthVerifier and tUserScreenName pass
    /// through even when null, and a null oauth_cred throws NullReferenceException on the first
    /// property read.
    /// </summary>
    public static TLiB.OAuthCredentials CastToOAuthCredentials(DataContracts.OAuthCredentials oauth_cred)
    {
      return
          new TLiB.OAuthCredentials()
          {
              ConsumerKey = oauth_cred.ConsumerKey,
              ConsumerSecret = oauth_cred.ConsumerSecret,
              DBPath = oauth_cred.DBPath == null ? "" : oauth_cred.DBPath,
              OAuthCallbackURL = oauth_cred.OAuthCallbackURL == null ? "oob" : oauth_cred.OAuthCallbackURL,
              OAuthToken = oauth_cred.OAuthToken == null ? "" : oauth_cred.OAuthToken,
              OAuthTokenSecret = oauth_cred.OAuthTokenSecret == null ? "" : oauth_cred.OAuthTokenSecret,
              OAuthVerifier = oauth_cred.OAuthVerifier,
              tUserId = oauth_cred.tUserId == null ? 0 : oauth_cred.tUserId,
              tUserScreenName = oauth_cred.tUserScreenName
          };
    }

    /// <summary>
    /// Applies the same defaults in the opposite direction, so a round trip settles on them: a
    /// contract object with DBPath null goes to TLiB as "" and comes back as "", not null.
    /// </summary>
    public static DataContracts.OAuthCredentials CastToOAuthCredentials(TLiB.OAuthCredentials oauth_cred)
    {
        return
            new DataContracts.OAuthCredentials()
            {
                ConsumerKey = oauth_cred.ConsumerKey,
                ConsumerSecret = oauth_cred.ConsumerSecret,
                DBPath = oauth_cred.DBPath == null ? "" : oauth_cred.DBPath,
                OAuthCallbackURL = oauth_cred.OAuthCallbackURL == null ? "oob" : oauth_cred.OAuthCallbackURL,
                OAuthToken = oauth_cred.OAuthToken == null ? "" : oauth_cred.OAuthToken,
                OAuthTokenSecret = oauth_cred.OAuthTokenSecret == null ? "" : oauth_cred.OAuthTokenSecret,
                OAuthVerifier = oauth_cred.OAuthVerifier,
                tUserId = oauth_cred.tUserId == null ? 0 : oauth_cred.tUserId,
                tUserScreenName = oauth_cred.tUserScreenName
            };
    }

    /// <summary>
    /// Copies each user field one to one into a new contract object; the only nested object is
    /// Status, which is converted recursively, and the only enum is Notifications.
    /// </summary>
    public static DataContracts.TwitterUser CastToTwitterUser(TLiB.TwitterUser twitter_user)
    {
        DataContracts.TwitterUser user = new DataContracts.TwitterUser();
        user.CreatedAt = twitter_user.CreatedAt;
        user.Description = twitter_user.Description;
        user.FavoritesCount = twitter_user.FavoritesCount;
        user.FollowersCount = twitter_user.FollowersCount;
        user.FriendsCount = twitter_user.FriendsCount;
        user.ID = twitter_user.ID;
        user.IsFollowing = twitter_user.IsFollowing;
        user.IsFollowRequestSent = twitter_user.IsFollowRequestSent;
        user.IsGeoEnabled = twitter_user.IsGeoEnabled;
        user.IsProtected = twitter_user.IsProtected;
        user.IsVerified = twitter_user.IsVerified;
        user.Language = twitter_user.Language;
        user.ListedCount = twitter_user.ListedCount;
        user.Location = twitter_user.Location;
        user.Name = twitter_user.Name;
        // Enum.ToObject maps by the underlying number, not by name: a TLiB value of 1 becomes
        // DeliveryDevice.sms whatever TLiB calls it, and a number with no member in
        // Common.DeliveryDevice is kept as an unnamed value rather than throwing.
        user.Notifications = (DataContracts.Common.DeliveryDevice)Enum.ToObject(typeof(DataContracts.Common.DeliveryDevice), (int)twitter_user.Notifications);
        user.ProfileBackgroundColor = twitter_user.ProfileBackgroundColor;
        user.ProfileBackgroundImageUrl = twitter_user.ProfileBackgroundImageUrl;
        user.ProfileBackgroundTile = twitter_user.ProfileBackgroundTile;
        user.ProfileImageUrl = twitter_user.ProfileImageUrl;
        user.ProfileLinkColor = twitter_user.ProfileLinkColor;
        user.ProfileSidebarBorderColor = twitter_user.ProfileSidebarBorderColor;
        user.ProfileSidebarFillColor = twitter_user.ProfileSidebarFillColor;
        user.ProfileTextColor = twitter_user.ProfileTextColor;
        user.ProfileUseBackgroundImage = twitter_user.ProfileUseBackgroundImage;
        user.ScreenName = twitter_user.ScreenName;
        // Status and User refer to each other, so this call recurses into CastToTwitterStatus and
        // back, and the chain stops at the first null. The object graph must be acyclic: a user
        // whose status's User leads back to that user recurses until the stack overflows.
        if (twitter_user.Status != null)
        {
            user.Status = CastToTwitterStatus(twitter_user.Status);
        }
        else
        {
            user.Status = null;
        }
        user.StatusesCount = twitter_user.StatusesCount;
        user.TimeZone = twitter_user.TimeZone;
        user.Url = twitter_user.Url;
        user.UTCOffset = twitter_user.UTCOffset;
        return user;
    }

    /// <summary>
    /// Mirror of the method above for the trip into TLiB; the two field lists must stay in step,
    /// because a property left out in one direction keeps the new object's default there.
    /// </summary>
    public static TLiB.TwitterUser CastToTwitterUser(DataContracts.TwitterUser twitter_user)
    {
        TLiB.TwitterUser user = new TLiB.TwitterUser();
        user.CreatedAt = twitter_user.CreatedAt;
        user.Description = twitter_user.Description;
        user.FavoritesCount = twitter_user.FavoritesCount;
        user.FollowersCount = twitter_user.FollowersCount;
        user.FriendsCount = twitter_user.FriendsCount;
        user.ID = twitter_user.ID;
        user.IsFollowing = twitter_user.IsFollowing;
        user.IsFollowRequestSent = twitter_user.IsFollowRequestSent;
        user.IsGeoEnabled = twitter_user.IsGeoEnabled;
        user.IsProtected = twitter_user.IsProtected;
        user.IsVerified = twitter_user.IsVerified;
        user.Language = twitter_user.Language;
        user.ListedCount = twitter_user.ListedCount;
        user.Location = twitter_user.Location;
        user.Name = twitter_user.Name;
        // Same numeric mapping as for the outgoing user: Common.DeliveryDevice.none (2) becomes
        // whichever TLiB member has the value 2.
        user.Notifications = (TLiB.DeliveryDevice)Enum.ToObject(typeof(TLiB.DeliveryDevice), (int)twitter_user.Notifications);
        user.ProfileBackgroundColor = twitter_user.ProfileBackgroundColor;
        user.ProfileBackgroundImageUrl = twitter_user.ProfileBackgroundImageUrl;
        user.ProfileBackgroundTile = twitter_user.ProfileBackgroundTile;
        user.ProfileImageUrl = twitter_user.ProfileImageUrl;
        user.ProfileLinkColor = twitter_user.ProfileLinkColor;
        user.ProfileSidebarBorderColor = twitter_user.ProfileSidebarBorderColor;
        user.ProfileSidebarFillColor = twitter_user.ProfileSidebarFillColor;
        user.ProfileTextColor = twitter_user.ProfileTextColor;
        user.ProfileUseBackgroundImage = twitter_user.ProfileUseBackgroundImage;
        user.ScreenName = twitter_user.ScreenName;
        if (twitter_user.Status != null)
        {
            user.Status = CastToTwitterStatus(twitter_user.Status);
        }
        else
        {
            user.Status = null;
        }
        user.StatusesCount = twitter_user.StatusesCount;
        user.TimeZone = twitter_user.TimeZone;
        user.Url = twitter_user.Url;
        user.UTCOffset = twitter_user.UTCOffset;
        return user;
    }

    /// <summary>
    /// Converts in input order into a new list. An empty input yields an empty list, a null input
    /// throws when foreach reads it, and a null element throws inside CastToTwitterUser.
    /// </summary>
    public static List<DataContracts.TwitterUser> CastToTwitterUsers(List<TLiB.TwitterUser> twitter_users)
    {
        List<DataContracts.TwitterUser> list = new List<DataContracts.TwitterUser>();
        foreach (TLiB.TwitterUser user in twitter_users)
        {
            list.Add(CastToTwitterUser(user));
        }
        return list;
    }

    /// <summary>
    /// Same order and null behaviour as the overload above, in the TLiB direction;
    /// CastToLookupUserId relies on both overloads.
    /// </summary>
    public static List<TLiB.TwitterUser> CastToTwitterUsers(List<DataContracts.TwitterUser> twitter_users)
    {
        List<TLiB.TwitterUser> list = new List<TLiB.TwitterUser>();
        foreach (DataContracts.TwitterUser user in twitter_users)
        {
            list.Add(CastToTwitterUser(user));
        }
        return list;
    }

    /// <summary>
    /// Copies the status fields into a new contract object and converts its User, which in turn
    /// converts that user's Status, so one call can walk a whole chain of nested users and
    /// statuses.
    /// </summary>
    public static DataContracts.TwitterStatus CastToTwitterStatus(TLiB.TwitterStatus twitter_status)
    {
        DataContracts.TwitterStatus status = new DataContracts.TwitterStatus();
        status.CreatedAt = twitter_status.CreatedAt;
        status.ID = twitter_status.ID;
        status.InReplyToScreenName = twitter_status.InReplyToScreenName;
        status.InReplyToStatusId = twitter_status.InReplyToStatusId;
        status.InReplyToUserId = twitter_status.InReplyToUserId;
        status.IsFavorited = twitter_status.IsFavorited;
        status.IsRetweeted = twitter_status.IsRetweeted;
        status.IsTruncated = twitter_status.IsTruncated;
        status.RetweetedCount = twitter_status.RetweetedCount;
        status.SourceName = twitter_status.SourceName;
        status.SourceURL = twitter_status.SourceURL;
        status.Text = twitter_status.Text;
        if (twitter_status.User != null)
        {
            status.User = CastToTwitterUser(twitter_status.User);
        }
        else
        {
            status.User = null;
        }
        return status;
    }

    /// <summary>
    /// Repeats the single-status mapping inline for each element instead of calling the overload
    /// above, so a field added to one must be added to the other. The result is a fully built List,
    /// so every element is converted before this method returns.
    /// </summary>
    public static IEnumerable<DataContracts.TwitterStatus> CastToTwitterStatus(IEnumerable<TLiB.TwitterStatus> twitter_statuses)
    {
        List<DataContracts.TwitterStatus> list = new List<DataContracts.TwitterStatus>();
        DataContracts.TwitterStatus status;
        foreach (TLiB.TwitterStatus twitter_status in twitter_statuses)
        {
            // A fresh object per element is needed because status is declared outside the loop;
            // reusing one instance would make every list entry the same object, holding the last
            // element's values.
            status = new DataContracts.TwitterStatus();
            status.CreatedAt = twitter_status.CreatedAt;
            status.ID = twitter_status.ID;
            status.InReplyToScreenName = twitter_status.InReplyToScreenName;
            status.InReplyToStatusId = twitter_status.InReplyToStatusId;
            status.InReplyToUserId = twitter_status.InReplyToUserId;
            status.IsFavorited = twitter_status.IsFavorited;
            status.IsRetweeted = twitter_status.IsRetweeted;
            status.IsTruncated = twitter_status.IsTruncated;
            status.RetweetedCount = twitter_status.RetweetedCount;
            status.SourceName = twitter_status.SourceName;
            status.SourceURL = twitter_status.SourceURL;
            status.Text = twitter_status.Text;
            if (twitter_status.User != null)
            {
                status.User = CastToTwitterUser(twitter_status.User);
            }
            else
            {
                status.User = null;
            }
            list.Add(status);
        }
        return list;
    }

    /// <summary>
    /// TLiB-bound twin of the first single-status converter, with the same recursion through User
    /// and the same handling of a null User.
    /// </summary>
    public static TLiB.TwitterStatus CastToTwitterStatus(DataContracts.TwitterStatus twitter_status)
    {
        TLiB.TwitterStatus status = new TLiB.TwitterStatus();
        status.CreatedAt = twitter_status.CreatedAt;
        status.ID = twitter_status.ID;
        status.InReplyToScreenName = twitter_status.InReplyToScreenName;
        status.InReplyToStatusId = twitter_status.InReplyToStatusId;
        status.InReplyToUserId = twitter_status.InReplyToUserId;
        status.IsFavorited = twitter_status.IsFavorited;
        status.IsRetweeted = twitter_status.IsRetweeted;
        status.IsTruncated = twitter_status.IsTruncated;
        status.RetweetedCount = twitter_status.RetweetedCount;
        status.SourceName = twitter_status.SourceName;
        status.SourceURL = twitter_status.SourceURL;
        status.Text = twitter_status.Text;
        if (twitter_status.User != null)
        {
            status.User = CastToTwitterUser(twitter_status.User);
        }
        else
        {
            status.User = null;
        }
        return status;
    }

    /// <summary>
    /// Inline per-element copy again, which must be kept in step with the single-status overload
    /// above; an empty input gives an empty list and a null sequence throws at foreach.
    /// </summary>
    public static IEnumerable<TLiB.TwitterStatus> CastToTwitterStatus(IEnumerable<DataContracts.TwitterStatus> twitter_statuses)
    {
        List<TLiB.TwitterStatus> list = new List<TLiB.TwitterStatus>();
        TLiB.TwitterStatus status;
        foreach (DataContracts.TwitterStatus twitter_status in twitter_statuses)
        {
            status = new TLiB.TwitterStatus();
            status.CreatedAt = twitter_status.CreatedAt;
            status.ID = twitter_status.ID;
            status.InReplyToScreenName = twitter_status.InReplyToScreenName;
            status.InReplyToStatusId = twitter_status.InReplyToStatusId;
            status.InReplyToUserId = twitter_status.InReplyToUserId;
            status.IsFavorited = twitter_status.IsFavorited;
            status.IsRetweeted = twitter_status.IsRetweeted;
            status.IsTruncated = twitter_status.IsTruncated;
            status.RetweetedCount = twitter_status.RetweetedCount;
            status.SourceName = twitter_status.SourceName;
            status.SourceURL = twitter_status.SourceURL;
            status.Text = twitter_status.Text;
            if (twitter_status.User != null)
            {
                status.User = CastToTwitterUser(twitter_status.User);
            }
            else
            {
                status.User = null;
            }
            list.Add(status);
        }
        return list;
    }

    /// <summary>
    /// Copies the ID list and both cursor strings; a null ids argument throws
    /// NullReferenceException on the first read.
    /// </summary>
    public static TLiB.TwitterFollowingIds CastToTwitterFollowingIds(DataContracts.TwitterFollowingIds ids)
    {
        TLiB.TwitterFollowingIds fids = new TLiB.TwitterFollowingIds();
        fids.IDS = ids.IDS;
        fids.NextCursor = ids.NextCursor;
        fids.PreviousCursor = ids.PreviousCursor;
        return fids;
    }

    public static DataContracts.TwitterFollowingIds CastToTwitterFollowingIds(TLiB.TwitterFollowingIds ids)
    {
        DataContracts.TwitterFollowingIds fids = new DataContracts.TwitterFollowingIds();
        fids.IDS = ids.IDS;
        fids.NextCursor = ids.NextCursor;
        fids.PreviousCursor = ids.PreviousCursor;
        return fids;
    }

    public static TLiB.TwitterFollowerIds CastToTwitterFollowerIds(DataContracts.TwitterFollowerIds ids)
    {
        TLiB.TwitterFollowerIds fids = new TLiB.TwitterFollowerIds();
        fids.IDS = ids.IDS;
        fids.NextCursor = ids.NextCursor;
        fids.PreviousCursor = ids.PreviousCursor;
        return fids;
    }

    /// <summary>
    /// The contract object's IDS setter stores the value as given, so the result shares its ID list
    /// with the TLiB input and a change to either list shows in both.
    /// </summary>
    public static DataContracts.TwitterFollowerIds CastToTwitterFollowerIds(TLiB.TwitterFollowerIds ids)
    {
        DataContracts.TwitterFollowerIds fids = new DataContracts.TwitterFollowerIds();
        fids.IDS = ids.IDS;
        fids.NextCursor = ids.NextCursor;
        fids.PreviousCursor = ids.PreviousCursor;
        return fids;
    }

    /// <summary>
    /// Wraps the credential mapper, so the OAuth defaults also apply to OAuthObject here; a null
    /// OAuthObject throws inside CastToOAuthCredentials, and UserData is assigned as is.
    /// </summary>
    public static TLiB.ReturnOAuthString CastToOAuthDataReturn(DataContracts.ReturnOAuthString oauth_creds)
    {
        TLiB.ReturnOAuthString obj = new TLiB.ReturnOAuthString();
        obj.OAuthObject = CastToOAuthCredentials(oauth_creds.OAuthObject);
        obj.UserData = oauth_creds.UserData;
        return obj;
    }

    public static DataContracts.ReturnOAuthString CastToOAuthDataReturn(TLiB.ReturnOAuthString oauth_creds)
    {
        DataContracts.ReturnOAuthString obj = new DataContracts.ReturnOAuthString();
        obj.OAuthObject = CastToOAuthCredentials(oauth_creds.OAuthObject);
        obj.UserData = oauth_creds.UserData;
        return obj;
    }

    /// <summary>
    /// Copies only the error and request texts, null or not; a null err_hash throws
    /// NullReferenceException.
    /// </summary>
    public static TLiB.TwitterException.TwitterErrorHash CastToTwitterErrorHash(DataContracts.TwitterErrorHash err_hash)
    {
        TLiB.TwitterException.TwitterErrorHash hash = new TLiB.TwitterException.TwitterErrorHash();
        hash.error = err_hash.error;
        hash.request = err_hash.request;
        return hash;
    }

    public static DataContracts.TwitterErrorHash CastToTwitterErrorHash(TLiB.TwitterException.TwitterErrorHash err_hash)
    {
        DataContracts.TwitterErrorHash hash = new DataContracts.TwitterErrorHash();
        hash.error = err_hash.error;
        hash.request = err_hash.request;
        return hash;
    }

    /// <summary>
    /// Rebuilds the library exception from its contract form. The null hash given to the
    /// constructor is overwritten when Hash is assigned below, and that conversion needs ex.Hash to
    /// be non-null, yet RaltalioException leaves Hash null unless it is set.
    /// </summary>
    public static TLiB.TwitterException CastToTwitterErrorException(DataContracts.RaltalioException ex)
    {
        TLiB.TwitterException exception = new TLiB.TwitterException(ex.InnerException, null);
        exception.AuthType = ex.AuthType;
        exception.Hash = CastToTwitterErrorHash(ex.Hash);
        // Message is not assigned because Exception.Message has no setter, so the new exception's
        // message can only come from the constructor call above.
        exception.HelpLink = ex.HelpLink;
        exception.Method = ex.Method;
        exception.Response = ex.Response;
        exception.Source = ex.Source;
        exception.Status = ex.Status;
        exception.Url = ex.Url;
        return exception;
    }

    /// <summary>
    /// Same rules in reverse: the RaltalioException constructor reads InnerException.Message, and
    /// Hash is converted without a null check.
    /// </summary>
    public static DataContracts.RaltalioException CastToTwitterErrorException(TLiB.TwitterException ex)
    {
        // The null passed here is replaced at once by the converted Hash two lines below.
        DataContracts.RaltalioException exception = new DataContracts.RaltalioException(ex.InnerException, null);
        exception.AuthType = ex.AuthType;
        exception.Hash = CastToTwitterErrorHash(ex.Hash);
        exception.HelpLink = ex.HelpLink;
        exception.Method = ex.Method;
        exception.Response = ex.Response;
        exception.Source = ex.Source;
        exception.Status = ex.Status;
        exception.Url = ex.Url;
        return exception;
    }

    /// <summary>
    /// Appends each converted user to obj.Result in input order, so that list must already exist on
    /// a newly constructed TLiB.ReturnLookupScreenName; InitialCollection is assigned as is.
    /// </summary>
    public static TLiB.ReturnLookupScreenName CastToLookupScreenName(DataContracts.ReturnLookupScreenName lookup_object)
    {
        TLiB.ReturnLookupScreenName obj = new TLiB.ReturnLookupScreenName();
        obj.InitialCollection = lookup_object.InitialCollection;
        // Both enums cross by number, so a LookupCollectionType of 4 (PanelAFB in Common) becomes
        // the TLiB member whose value is 4.
        obj.LookupCollectionType = (TLiB.LookupCollectionType)Enum.ToObject(typeof(TLiB.LookupCollectionType), (int)lookup_object.LookupCollectionType);
        foreach (DataContracts.TwitterUser user in lookup_object.Result)
        {
            obj.Result.Add(CastToTwitterUser(user));
        }
        obj.Type = (TLiB.LookupType)Enum.ToObject(typeof(TLiB.LookupType), (int)lookup_object.Type);

        return obj;
    }

    /// <summary>
    /// The contract constructor creates an empty Result list, so the loop below appends to it; Type
    /// is set after the loop and replaces the ScreenNames default the constructor set.
    /// </summary>
    public static DataContracts.ReturnLookupScreenName CastToLookupScreenName(TLiB.ReturnLookupScreenName lookup_object)
    {
        DataContracts.ReturnLookupScreenName obj = new DataContracts.ReturnLookupScreenName();
        obj.InitialCollection = lookup_object.InitialCollection;
        obj.LookupCollectionType = (DataContracts.Common.LookupCollectionType)Enum.ToObject(typeof(DataContracts.Common.LookupCollectionType), (int)lookup_object.LookupCollectionType);
        foreach (TLiB.TwitterUser user in lookup_object.Result)
        {
            obj.Result.Add(CastToTwitterUser(user));
        }
        obj.Type = (DataContracts.Common.LookupType)Enum.ToObject(typeof(DataContracts.Common.LookupType), (int)lookup_object.Type);
        return obj;
    }

    /// <summary>
    /// Converts the whole Result through CastToTwitterUsers, which builds a new list, so a null
    /// Result throws there; Type crosses by its numeric value.
    /// </summary>
    public static TLiB.ReturnLookupUserId CastToLookupUserId(DataContracts.ReturnLookupUserId lookup_object)
    {
        TLiB.ReturnLookupUserId obj = new TLiB.ReturnLookupUserId();
        obj.Result = CastToTwitterUsers(lookup_object.Result);
        obj.Type = (TLiB.LookupType)Enum.ToObject(typeof(TLiB.LookupType), (int)lookup_object.Type);
        return obj;
    }

    /// <summary>
    /// Reverse of the method above, with the same list conversion and numeric enum mapping.
    /// </summary>
    public static DataContracts.ReturnLookupUserId CastToLookupUserId(TLiB.ReturnLookupUserId lookup_object)
    {
        DataContracts.ReturnLookupUserId obj = new DataContracts.ReturnLookupUserId();
        obj.Result = CastToTwitterUsers(lookup_object.Result);
        obj.Type = (DataContracts.Common.LookupType)Enum.ToObject(typeof(DataContracts.Common.LookupType), (int)lookup_object.Type);
        return obj;
    }
  }
}

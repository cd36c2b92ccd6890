/*
 * A plain holder for a list of user IDs and next and previous cursor strings that satisfies
 * TLiB.ITwitterFollowerIds. Its properties store exactly what they are given, and IDS stays null
 * until set because no constructor creates it.
 */
using System.Collections.Generic;

namespace RaltalioService.DataContracts
{
  public class TwitterFollowerIds : TLiB.ITwitterFollowerIds
  {
      private List<long> _IDS;
      private string _NextCursor;
      private string _PreviousCursor;

      public List<long> IDS
      {
          get
          {
              return _IDS;
          }
          set
          {
              _IDS = value;
          }
      }

      public string NextCursor
      {
          get
          {
              return _NextCursor;
          }
          set
          {
              _NextCursor = value;
          }
      }

      public string PreviousCursor
      {
          get
          {
              return _PreviousCursor;
          }
          set
          {
              _PreviousCursor = value;
          }
      }
      
  }
}

/*
 * Enums nested in Common; Cast converts them to and from TLiB enums by numeric value, so
 * reordering members here changes what each value means.
 */
using System.Runtime.Serialization;

namespace RaltalioService.DataContracts
{
  [DataContract]
  public class Common
  {
    public enum LookupType
    {
      ScreenNames,
      UserIds
    }
    public enum DeliveryDevice
    {
      @false,
      sms,
      none
    }
    public enum LookupCollectionType
    {
      AutoFollowBack,
      AutoUnFollow,
      AutoFF,
      Normal,
      PanelAFB
    }
  }
}

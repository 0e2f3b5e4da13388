/*
 * Model identifier constants, with the basic USB HID model numbered zero.
 */
namespace IxleNex.XLight
{
   public static class XLightModels
   {
      public const int MODEL_BASIC_USBHID = 0;
   }
}

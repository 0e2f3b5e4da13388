/*
 * Integer result codes where zero means success and every failure is negative, so a caller can
 * test for a value below zero.
 */
namespace IxleNex.XLight
{
   public static class XLightError
   {
      public const int SUCCESS = 0;
      public const int NOT_FOUND = -1;
      public const int INVALID_ARGUMENT = -2;
      public const int INVALID_STATE = -3;
      public const int TRANSMIT = -4;
      public const int RESOURCE = -5;
      public const int WRONG_PSWD = -6;
      public const int MISSING_DATA = -7;
      public const int FROZEN = -8;
      public const int LOCKED = -9;
      public const int LOCKED_BAD_SERIAL = -10;
      public const int LOCKED_BAD_COUNTER = -11;
      public const int LOCKED_BAD_GROUP = -12;

      /// <summary>
      /// Set at -99, well apart from the contiguous -1 to -12 run of other failure codes.
      /// </summary>
      public const int MISSING_NATIVE_DLL = -99;
   }
}

/*
 * Fixed sizes and counts used across the library: buffer lengths for labels, passwords, keys,
 * banks and ciphertext, the bank count, and a device limit.
 */
namespace IxleNex.XLight
{
   public static class XLightConst
   {
      public const int LABEL_SIZE = 64;
      public const int PASSWORD_SIZE = 32;
      public const int KEY_SIZE = 32;
      public const int BANK_SIZE = 64;
      public const int NUMBER_OF_BANKS = 7;
      public const int LOCKED_BANK_DATA_LENGTH = 48;
      public const int LOCKED_TRANSFER_DATA = 80;
      public const int CIPHERTEXT_SIZE = 16;

      public const int DEVICE_MAX = 16;
   }
}

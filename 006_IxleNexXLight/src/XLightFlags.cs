/*
 * Bit masks for a status word: one setup bit, then one frozen bit and one locked bit for each of
 * the seven banks counted in XLightConst.
 */
namespace IxleNex.XLight
{
   public static class XLightFlags
   {
      public const int SETUP = 0x00000010;
      /// <summary>
      /// The frozen bit for bank n is 0x100 shifted left by n, so bank 3 gives 0x800.
      /// </summary>
      public const int FROZEN_BANK0 = 0x00000100;
      public const int FROZEN_BANK1 = 0x00000200;
      public const int FROZEN_BANK2 = 0x00000400;
      public const int FROZEN_BANK3 = 0x00000800;
      public const int FROZEN_BANK4 = 0x00001000;
      public const int FROZEN_BANK5 = 0x00002000;
      public const int FROZEN_BANK6 = 0x00004000;
      /// <summary>
      /// Locked bits follow 0x10000 shifted left by n, so bank 6 gives 0x400000 and no locked bit
      /// overlaps a frozen one.
      /// </summary>
      public const int LOCKED_BANK0 = 0x00010000;
      public const int LOCKED_BANK1 = 0x00020000;
      public const int LOCKED_BANK2 = 0x00040000;
      public const int LOCKED_BANK3 = 0x00080000;
      public const int LOCKED_BANK4 = 0x00100000;
      public const int LOCKED_BANK5 = 0x00200000;
      public const int LOCKED_BANK6 = 0x00400000;
   }
}

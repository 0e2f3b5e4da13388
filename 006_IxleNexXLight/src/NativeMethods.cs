/*
 * Declares kernel32 imports for loading a DLL at runtime: the handle LoadLibrary returns is passed
 * to GetProcAddress to find an export, and FreeLibrary releases it afterwards.
 */
using System;
using System.Runtime.InteropServices;


namespace IxleNex.XLight
{
   internal static class NativeMethods
   {
      [DllImport("kernel32.dll", EntryPoint="LoadLibrary")]
      public static extern IntPtr LoadLibrary(string dllToLoad);

      [DllImport("kernel32.dll", EntryPoint="GetProcAddress")]
      public static extern IntPtr GetProcAddress(IntPtr hModule, string procedureName);

      [DllImport("kernel32.dll", EntryPoint="FreeLibrary")]
      public static extern bool FreeLibrary(IntPtr hModule);
   }
}

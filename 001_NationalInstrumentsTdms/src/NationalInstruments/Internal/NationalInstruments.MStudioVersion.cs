/*
 * Holds version constants and a date window; IsBetaExpired checks the local clock against that
 * window.
 */
namespace NationalInstruments.Internal
{
   // Internally visible version info used in multiple MStudio products

   using System;

   internal class MStudioAssemblyInfo
   {
      public const string Version = "12.0.35.318";
      public const string YearVersion = "2012";
      public const Int32 MajorVersion = 12;
      public const Int32 MinorVersion = 0;
      public const Int32 MaintVersion = 0;

      internal static readonly DateTime StartDate = new DateTime(2011, 9, 1);
      internal static readonly DateTime ExpireDate = new DateTime(2012, 11, 1);

      public static Boolean IsBetaExpired()
      {
         DateTime CurDate = DateTime.Now;

         // Valid only from StartDate up to but not including ExpireDate; a clock reading
         // ExpireDate, or earlier than StartDate, counts as expired.
         return (CurDate >= ExpireDate) || (CurDate < StartDate);
      }
   }
}

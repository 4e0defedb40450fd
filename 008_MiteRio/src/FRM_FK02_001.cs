/*
 * Adds two private enums to part of a form class, each ending in ColEnd.
 */
namespace MiteRio
{
   public partial class FRM_FK02_001 : System.Windows.Forms.Form
   {
      private enum enmToksk
      {
         Cd, 
         Km, 
         Nm1, 
         Nm2, 
         /// <summary>
         /// As the last member, ColEnd equals 4, the count of members before it.
         /// </summary>
         ColEnd
      }
      
      private enum enmUnsou
      {
         Cd, 
         Nm, 
         /// <summary>
         /// ColEnd here equals 2.
         /// </summary>
         ColEnd
      }
   }
}

/*
 * Static helpers that create a new LocalSecurityAuthorityController on each call; SetRight grants
 * a right to an account and then reports whether that right appears when the account's rights are
 * read back.
 */
using System.Collections.Generic;
using System.Linq;


namespace SolnoVio.Configuration.ViewModels.Support
{
  public class LSAWrapper
  {
    public static IList<string> GetRights(string accountName)
    {
      LocalSecurityAuthorityController controller = new LocalSecurityAuthorityController();
      return controller.GetRights(accountName);
    }

    public static bool SetRight(string accountName, string privilegeName)
    {
      LocalSecurityAuthorityController controller = new LocalSecurityAuthorityController();

      controller.SetRight(accountName, privilegeName);

      // Success is taken from this second read of the account's rights, not from the SetRight
      // call, whose result is not used.
      return controller.GetRights(accountName).Contains(privilegeName);
    }
  }
}

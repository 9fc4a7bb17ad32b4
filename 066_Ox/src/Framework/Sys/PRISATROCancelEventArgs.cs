/*
 * Event arguments with a Cancel flag that, once set to true, changes only if an override of
 * ChangeCancel allows it.
 */
using System;

namespace Ox.Framework.Sys
{
  [Serializable]
  public class PRISATROCancelEventArgs : PRISATROEventArgs
  {
    private Boolean FCancel;

    public PRISATROCancelEventArgs(Boolean Cancel)
    {
      FCancel = Cancel;
    }

    public PRISATROCancelEventArgs() : this(false) { }


    public Boolean Cancel
    {
      get { return FCancel; }
      set
      {
        // For example, false to true always works, while true back to false is refused by the
        // default ChangeCancel.
        if (!FCancel || ChangeCancel())
          FCancel = value;
      }
    }

    protected virtual Boolean ChangeCancel()
    {
      return false;
    }
  }

}

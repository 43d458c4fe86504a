/*
 * Event data holding a single settable integer Value that starts at 15.
 */
using System;

namespace SettingsManager
{
public class RemindersDelayEventArgs : EventArgs
{
  private int _value = 15;

  public int Value
  {
    get
    {
      return this._value;
    }
    set
    {
      this._value = value;
    }
  }
}
}

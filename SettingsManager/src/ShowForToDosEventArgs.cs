/*
 * Event data holding a single settable boolean Value, false until assigned.
 */
using System;

namespace SettingsManager
{
public class ShowForToDosEventArgs : EventArgs
{
  private bool _value;

  public bool Value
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

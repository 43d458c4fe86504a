/*
 * Event data holding a single settable integer Value, zero until assigned.
 */
using System;

namespace SettingsManager
{
public class TaskDetailEventArgs : EventArgs
{
  private int _value;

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

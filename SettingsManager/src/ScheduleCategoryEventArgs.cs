/*
 * Event data holding a single settable string Value, empty until assigned.
 */
using System;

namespace SettingsManager
{
public class ScheduleCategoryEventArgs : EventArgs
{
  private string _value = "";

  public string Value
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

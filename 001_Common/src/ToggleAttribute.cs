/*
 * Marks an assembly with a fixed enabled flag, read through IsEnabled, and an Active flag that
 * starts true and can be changed after construction.
 */
using System;
using System.Runtime.InteropServices;

[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false)]
[ComVisible(true)]
internal sealed class ToggleAttribute : Attribute
{
    private bool enabled;
    private bool active;

    public ToggleAttribute(bool enabled)
    {
        this.enabled = enabled;
        active = true;
    }

    public bool IsEnabled()
    {
        return enabled;
    }

    public bool Active
    {
        get
        {
            return active;
        }
        set
        {
            active = value;
        }
    }
}

/*
 * Assembly-level marker attribute holding an enabled flag, read through IsEnabled(), and a
 * settable Inherited flag that the constructor sets to true.
 */
using System;
using System.Runtime.InteropServices;

[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = false), ComVisible(true)]
internal sealed class AssemblyScopeAttribute : Attribute
{
	private bool enabled;

	private bool inherited;

	public AssemblyScopeAttribute(bool enabled)
	{
		this.enabled = enabled;
		this.inherited = true;
	}

	public bool IsEnabled()
	{
		return this.enabled;
	}

	public bool Inherited
	{
		get
		{
			return this.inherited;
		}
		set
		{
			this.inherited = value;
		}
	}
}

/*
 * Attribute that can be applied repeatedly to almost any target. It carries four settable values:
 * the Shared, Cached and Embedded flags and a ResourceName string. The constructor sets every flag
 * to true and fills ResourceName through ResourceLoader.DecodeString, so creating an instance
 * triggers that lookup.
 */
using System;
using System.Runtime.InteropServices;

[AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct | AttributeTargets.Enum | AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Event | AttributeTargets.Interface | AttributeTargets.Parameter | AttributeTargets.Delegate, AllowMultiple = true, Inherited = false), ComVisible(true)]
internal sealed class ResourceInfoAttribute : Attribute
{
	private bool shared;

	private bool cached;

	private string resourceName;

	private bool embedded;

	public ResourceInfoAttribute()
	{
		this.shared = true;
		this.cached = true;
		this.resourceName = ResourceLoader.DecodeString(-1262047006);
		this.embedded = true;
	}

	public bool Shared
	{
		get
		{
			return this.shared;
		}
		set
		{
			this.shared = value;
		}
	}

	public bool Cached
	{
		get
		{
			return this.cached;
		}
		set
		{
			this.cached = value;
		}
	}

	public string ResourceName
	{
		get
		{
			return this.resourceName;
		}
		set
		{
			this.resourceName = value;
		}
	}

	public bool Embedded
	{
		get
		{
			return this.embedded;
		}
		set
		{
			this.embedded = value;
		}
	}
}

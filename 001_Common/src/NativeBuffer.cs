using System;
using System.Runtime.InteropServices;

/// <summary>
/// Block of unmanaged memory that is released on disposal.
/// </summary>
internal sealed class NativeBuffer : IDisposable
{
    private IntPtr handle;
    private int size;
    private bool disposed;

    /// <summary>
    /// Allocates unmanaged memory and copies the given data into it.
    /// </summary>
    public NativeBuffer(byte[] data)
    {
        // A null array throws here before any memory is allocated.
        size = data.Length;
        handle = Marshal.AllocHGlobal(size);
        Marshal.Copy(data, 0, handle, size);
        disposed = false;
    }

    /// <summary>
    /// Takes ownership of an existing block of unmanaged memory.
    /// </summary>
    public NativeBuffer(IntPtr handle, int size)
    {
        // This instance frees the block on disposal, so the caller must not free it too or keep
        // using it afterwards.
        this.handle = handle;
        this.size = size;
        disposed = false;
    }

    /// <summary>
    /// Allocates an unmanaged memory block of the given size.
    /// </summary>
    public NativeBuffer(int size)
    {
        handle = Marshal.AllocHGlobal(size);
        this.size = size;
        disposed = false;
    }

    public void Dispose()
    {
        ReleaseResources(true);
        GC.SuppressFinalize(this);
    }

    public void ReleaseResources(bool disposing)
    {
        // The disposed flag makes repeated Dispose calls and a later finalizer run free the block
        // only once.
        if (!disposed)
        {
            if (handle != IntPtr.Zero)
            {
                Marshal.FreeHGlobal(handle);
                handle = IntPtr.Zero;
                size = 0;
            }
            disposed = true;
        }
    }

    /// <summary>
    /// The finalizer frees the block if Dispose was never called; Dispose suppresses it so the
    /// block is not freed twice.
    /// </summary>
    ~NativeBuffer()
    {
        ReleaseResources(false);
    }

    public IntPtr GetHandle()
    {
        return handle;
    }

    public int GetSize()
    {
        return size;
    }
}

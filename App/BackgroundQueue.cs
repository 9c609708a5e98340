/*
 * Delivers queued items to subscribers on one background thread. Producers call Enqueue, which
 * adds the item under a lock on the queue and sets an auto-reset event. The worker started by
 * Start waits on that event, drains the queue and raises ItemDequeued for each item. Stop raises a
 * flag and wakes the worker. Flush drains whatever remains on the caller's thread with IsFlush
 * set, and Dispose calls Stop.
 */
using System;
using System.Collections.Generic;
using System.Threading;

internal class BackgroundQueue<T> : IDisposable
{
	/// <summary>
	/// Shared between producers and the worker; every Enqueue and Dequeue here runs while holding a
	/// Monitor lock on this same object.
	/// </summary>
	private Queue<T> queue;
	private Thread worker;
	/// <summary>
	/// The worker reads this after each wakeup; Stop sets it before signalling, so the blocked
	/// WaitOne returns and the worker sees it.
	/// </summary>
	private bool stopRequested;
	/// <summary>
	/// Auto-reset, so several Enqueue calls before the worker wakes collapse into a single wakeup;
	/// the worker copes by draining until the queue is empty rather than taking one item per
	/// signal.
	/// </summary>
	private AutoResetEvent signal;

    private ItemHandler handler;
    private bool disposed;

    public delegate void ItemHandler(object sender, ItemEventArgs<T> e);

    public event ItemHandler ItemDequeued
    {
        // Synchronized makes add and remove lock on this instance, so two concurrent subscriptions
        // cannot lose each other's delegate during the read-combine-write of the field.
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] add
        {
            this.handler = (ItemHandler)Delegate.Combine(this.handler, value);
        }
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] remove
        {
            this.handler = (ItemHandler)Delegate.Remove(this.handler, value);
        }
    }

    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	public BackgroundQueue()
	{
		this.stopRequested = false;
		this.queue = new Queue<T>();
		this.signal = new AutoResetEvent(false);
	}

	public bool IsArmed
	{
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        get
		{
			// True from Start until Stop clears the worker reference.
			if (this.worker != null)
			{
				return true;
			}
			return false;
		}
	}

	public int FramesInQueue
	{
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        get
		{
			// Read without taking the queue lock, so the count may already be stale when the
			// caller uses it.
			return this.queue.Count;
		}
	}

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	public void Start()
	{
		// Calling Start while a worker is set does nothing.
		if (this.worker == null)
		{
			this.worker = new Thread(new ThreadStart(this.ProcessQueue));
			// A background thread does not keep the process alive, so a queue that is never
			// stopped does not block exit.
			this.worker.IsBackground = true;
			this.worker.Start();
		}
	}

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	public void Stop()
	{
		if (this.worker != null)
		{
			this.stopRequested = true;
			this.signal.Set();
			// Waits up to 500 ms for the worker to leave its loop, then drops the reference.
			this.worker.Join(500);
			this.worker = null;
			// Clearing the flag lets a later Start run a fresh worker.
			this.stopRequested = false;
		}
	}

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	public void Flush()
	{
		// One args object is reused for every item, so Item is overwritten once a handler returns;
		// IsFlush tells handlers the call came from Flush rather than from the worker.
		ItemEventArgs<T> e = new ItemEventArgs<T>();
		e.IsFlush = true;
		Queue<T> syncRoot = this.queue;
        // The lock stays held while handlers run, so Enqueue on other threads blocks until the
        // flush ends; a handler exception is not caught here and ends the flush, with finally
        // still releasing the lock.
        Monitor.Enter(syncRoot);
        try
        {
            while (this.queue.Count > 0)
            {
                e.Item = this.queue.Dequeue();
                // Copying the delegate to a local means a concurrent remove cannot null it between
                // the check and the call.
                ItemHandler f = this.handler;
                if (f != null)
                {
                    f(this, e);
                }
            }

        }
        finally
        {
            Monitor.Exit(syncRoot);
        }
	}

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	public void Enqueue(T item)
	{
        Queue<T> syncRoot = this.queue;
        Monitor.Enter(syncRoot);
        try
        {
            this.queue.Enqueue(item);
            // If the worker is already draining, this leftover signal only causes one extra pass
            // over an empty queue.
            this.signal.Set();
        }
        finally
        {
            Monitor.Exit(syncRoot);
        }
    }

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	private void ProcessQueue()
	{
		try
		{
			ItemEventArgs<T> e = new ItemEventArgs<T>();
			e.IsFlush = false;
			while (!this.stopRequested)
			{
				// Blocks until Enqueue or Stop sets the event; the flag is checked again
				// afterwards so that the signal from Stop does not start a drain.
				this.signal.WaitOne();
				if (!this.stopRequested)
				{
					// Count is read outside the lock and checked again inside it, because another
					// thread may dequeue between the two reads.
					while (this.queue.Count > 0)
					{
						T item = default(T);
						Queue<T> syncRoot = this.queue;
                        Monitor.Enter(syncRoot);
                        try
                        {
                            if (this.queue.Count > 0)
                            {
                                item = this.queue.Dequeue();
                            }

                        }
                        finally
                        {
                            Monitor.Exit(syncRoot);
                        }
                        // For reference types, a null item, whether it was enqueued or left by the
                        // empty recheck, ends this pass until the next signal.
                        if (item == null)
						{
							break;
						}
						e.Item = item;
						ItemHandler current = this.handler;
						if (current != null)
						{
							// A throwing handler is logged through Trace and the loop continues
							// with the next item, so one bad item does not stop the worker.
							try
							{
								current(this, e);
							}
							catch (Exception handlerEx)
							{
								System.Diagnostics.Trace.WriteLine(handlerEx);
							}
						}
					}
				}
			}
		}
		catch (Exception ex)
		{
		}
	}

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	protected virtual void Dispose(bool disposing)
	{
		// Only the explicit Dispose path stops the worker; once the flag is set, later calls skip
		// Stop.
		if (!this.disposed)
		{
			if (disposing)
			{
				this.Stop();
			}
		}
		this.disposed = true;
	}

	[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
	public void Dispose()
	{
		this.Dispose(true);
		GC.SuppressFinalize(this);
	}
}

/*
 * Carries one dequeued item and whether a flush delivered it.
 */
using System;

internal class ItemEventArgs<T> : EventArgs
{
    // Fields
    public T Item;
    public bool IsFlush;
}

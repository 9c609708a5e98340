/*
 * Declares a parameterless delegate type that returns a TResult.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;

[DebuggerDisplay("<generated method>", Type = "<generated method>")]
internal delegate TResult ResultFactory<TResult>();

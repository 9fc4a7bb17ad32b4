/*
 * Keeps named pipe server streams on a lock-guarded stack so they can be handed out and returned.
 * PipeParam groups a pipe name, a buffer size and a stream.
 */
using System.Collections.Generic;
using System.IO.Pipes;
using System.Security.Principal;
using System;

namespace WPF_Dispatch.Server
{
	 /// <summary>
	 /// Pipe incoming connection pool to avoid the overhead of repeated memory allocation
	 /// </summary> 
	 internal class PipePool
	 {
		  private Stack<NamedPipeServerStream> pool;

		  public PipePool(int capacity)
		  {
				// The capacity only presizes the stack. Push can still grow the pool past it.
				this.pool = new Stack<NamedPipeServerStream>(capacity);
		  }


		  public int Count
		  {
				get { return this.pool.Count; }
		  }


		  public NamedPipeServerStream Pop()
		  {
				lock (this.pool)
				{
					 // Returns the most recently pushed stream. An empty pool makes Stack.Pop
					 // throw InvalidOperationException.
					 return this.pool.Pop();
				}
		  }

		  public void Push(NamedPipeServerStream item)
		  {
				// Null is rejected, so Pop never returns null.
				if (item == null)
				{
					 throw new ArgumentNullException("Items added to a SocketAsyncPool cannot be null");

				}

				lock (this.pool)
				{
					 this.pool.Push(item);
				}
		  }
	 }

	 internal class PipeParam
	 {
		  public string Name { get; set; }
		  public int BufferSize { get; set; }
		  public NamedPipeServerStream HPipe { get; set; }

		  public PipeParam()
		  { }
	 }
}

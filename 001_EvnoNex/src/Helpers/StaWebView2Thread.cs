using System;
using System.Collections.Concurrent;
using System.Runtime.InteropServices;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using Microsoft.Web.WebView2.Core;

namespace EvnoNex.Helpers
{
    /// <summary>
    /// Singleton STA apartment thread that pumps a Win32 message loop and owns
    /// the shared WebView2 environment.
    /// </summary>
    internal static class StaWebView2Thread
    {
        /// <summary>
        /// Work items run one at a time on the STA thread, in the order they were queued.
        /// </summary>
        private static readonly BlockingCollection<Func<Task>> _queue = new BlockingCollection<Func<Task>>();
        private static CoreWebView2Environment _environment;
        /// <summary>
        /// Completes once the shared environment exists or fails to be created, so queued work
        /// waits for it instead of seeing a null environment.
        /// </summary>
        private static readonly TaskCompletionSource<bool> _readyTcs = new TaskCompletionSource<bool>();
        /// <summary>
        /// Context of the STA thread, used to wake its message loop when work is queued.
        /// </summary>
        private static volatile SynchronizationContext _staContext;

        static StaWebView2Thread()
        {
            Thread thread = new Thread(Run)
            {
                IsBackground = true,
                Name = "WebView2-STA"
            };
            // The apartment state has to be set before Start, because it cannot be changed once
            // the thread is running.
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
        }

        [DllImport("ole32.dll")]
        private static extern int CoInitializeEx(IntPtr pvReserved, uint dwCoInit);
        private const uint COINIT_APARTMENTTHREADED = 2;

        public static Task<TResult> InvokeAsync<TResult>(Func<CoreWebView2Environment, Task<TResult>> func)
        {
            // Continuations run asynchronously so a caller's await does not resume inline on the
            // STA thread and block its message loop.
            TaskCompletionSource<TResult> tcs = new TaskCompletionSource<TResult>(TaskCreationOptions.RunContinuationsAsynchronously);
            _queue.Add(async () =>
            {
                try
                {
                    // Stays on the STA context so the call to func and its continuations keep
                    // thread affinity with the environment.
                    await _readyTcs.Task.ConfigureAwait(true);
                    TResult result = await func(_environment).ConfigureAwait(true);
                    tcs.TrySetResult(result);
                }
                catch (Exception ex)
                {
                    // A failed environment creation also lands here, so every pending and later
                    // call fails with that same exception.
                    tcs.TrySetException(ex);
                }
            });
            _staContext?.Post(_ => PumpQueue(), null);
            return tcs.Task;
        }

        private static async Task BootstrapAsync()
        {
            try
            {
                _environment = await CoreWebView2Environment.CreateAsync();
                _readyTcs.TrySetResult(true);
            }
            catch (Exception ex)
            {
                _readyTcs.TrySetException(ex);
            }
        }

        private static void PumpQueue()
        {
            // This drains everything queued so far and never blocks. An item added after draining
            // is picked up by the pump it posts or by the next idle event.
            while (_queue.TryTake(out Func<Task> workItem))
            {
                // The returned task is not awaited, so an item that awaits lets the next item
                // start before it finishes.
                workItem();
            }
        }

        private static void Run()
        {
            CoInitializeEx(IntPtr.Zero, COINIT_APARTMENTTHREADED);
            // With this context in place, awaits started on this thread resume through the message
            // loop below.
            _staContext = new WindowsFormsSynchronizationContext();
            SynchronizationContext.SetSynchronizationContext(_staContext);

            _ = BootstrapAsync();

            // Idle fires only while the loop is pumping messages. Each queued item also posts a
            // pump message, so an idle loop wakes to run it.
            Application.Idle += (_, __) => PumpQueue();
            Application.Run();
        }
    }
}

/*
 * Forces a full garbage collection and then, on Windows NT platforms, asks the OS to trim the
 * process working set through a kernel32 P/Invoke. Any exception goes to the error reporter with a
 * message taken from the string table.
 */
using System;
using System.Runtime.InteropServices;
using System.Diagnostics;
using Raltalio.ErrorReporter;
using Raltalio.Obfuscation;

namespace Raltalio.Model
{
    public class Memory
    {
        [DllImport("kernel32.dll")]
        public static extern bool SetProcessWorkingSetSize(
            IntPtr proc,
            IntPtr min,
            IntPtr max);

        [DllImport("psapi.dll")]
        public static extern bool EmptyWorkingSet(IntPtr hProcess);


        #region コード3
        public static void FlushMemory()
        {
            try
            {
                // 今の状態で完全にGCを呼び出す
                GC.Collect();
                // Waiting lets finalizers queued by the collection run before the working set is
                // trimmed.
                GC.WaitForPendingFinalizers();

                // Windows環境のみで動作する WorkingSetの再調整
                if (Environment.OSVersion.Platform == PlatformID.Win32NT)
                {
                    // Passing -1 as both minimum and maximum asks Windows to remove as many of the
                    // process's pages from its working set as it can.
                    SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, (IntPtr)(-1), (IntPtr)(-1));
                }
            }
            catch (Exception ex)
            {
                ErrorReporting.Report(StringTable.Get(905), 0L, "", ex);
            }
        }
        #endregion

    }
}

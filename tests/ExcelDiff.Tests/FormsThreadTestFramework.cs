using System;
using System.Collections.Generic;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;
using Xunit.Abstractions;
using Xunit.Sdk;

[assembly: TestFramework("ExcelDiff.Tests.FormsThreadTestFramework", "ExcelDiff.Tests")]

namespace ExcelDiff.Tests
{
    /// <summary>
    /// xunit's own framework, with the tests run on one long-lived thread that uses the WinForms context
    /// first. Mono's WindowsFormsSynchronizationContext posts every continuation to one control, made on
    /// the first thread that uses the context: were that a thread a test starts and ends (the update
    /// check's), a later test's awaits would wait on a queue that no thread pumps.
    /// </summary>
    public class FormsThreadTestFramework : XunitTestFramework
    {
        public FormsThreadTestFramework(IMessageSink messageSink) : base(messageSink) { }

        protected override ITestFrameworkExecutor CreateExecutor(AssemblyName assemblyName)
            => new Executor(assemblyName, SourceInformationProvider, DiagnosticMessageSink);

        private class Executor : XunitTestFrameworkExecutor
        {
            public Executor(AssemblyName assemblyName, ISourceInformationProvider sourceInformationProvider, IMessageSink diagnosticMessageSink)
                : base(assemblyName, sourceInformationProvider, diagnosticMessageSink) { }

            protected override void RunTestCases(IEnumerable<IXunitTestCase> testCases, IMessageSink executionMessageSink, ITestFrameworkExecutionOptions executionOptions)
            {
                var thread = new Thread(() => {
                    // The context's control is made here, and this thread keeps no context of its own, so
                    // a test that makes no window awaits as before. Its posts are pumped by the waiting
                    // test, or here should the runner return before its last test. Without a
                    // display the window tests fail on their own; the test host would hide this thread's end.
                    try { new WindowsFormsSynchronizationContext().Dispose(); } catch (TypeInitializationException) { }
                    using (var runner = new XunitTestAssemblyRunner(TestAssembly, testCases, DiagnosticMessageSink, executionMessageSink, executionOptions))
                        CompareTests.pump(runner.RunAsync());
                });
                thread.SetApartmentState(ApartmentState.STA);
                thread.Start();
                thread.Join();
            }
        }
    }
}

using Xunit;

// The tests share the process environment that points the plug-in at each test's stand-in.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

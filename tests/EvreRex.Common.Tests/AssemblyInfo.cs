using Xunit;

// The drawing settings (WinCESettings) are static, so the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

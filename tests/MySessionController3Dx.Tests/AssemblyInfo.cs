// The browser helper is one shared instance, so the sessions are driven one at a time.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

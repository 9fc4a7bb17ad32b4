// Mono's configuration system is not safe when several ServiceHosts first read system.serviceModel at once
// ("Item has already been added"): the test classes run one at a time.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

// Mono's WCF is not safe when several ServiceHosts open at once: the fixtures start one at a time.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

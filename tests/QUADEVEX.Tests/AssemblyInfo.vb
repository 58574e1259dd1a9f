' With a thread limit, xunit runs tests on a synchronization context of its own, and under Mono a
' blocking SOAP call then waits on work posted to that context's busy threads until it times out.
<Assembly: Xunit.CollectionBehavior(MaxParallelThreads:=-1)>

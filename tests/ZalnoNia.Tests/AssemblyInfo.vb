' Mono's WinForms crashes now and then when forms are made in parallel.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: Xunit.TestFramework("ZalnoNia.Tests.TestRun", "ZalnoNia.Tests")>

' Windows Forms tests crash Mono when they run in parallel.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

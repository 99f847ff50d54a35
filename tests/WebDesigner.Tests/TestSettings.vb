' The tests show forms and log on to the one in-process server stand-in: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

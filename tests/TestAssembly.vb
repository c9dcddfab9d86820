' Tests share process-wide state (the add-in's Globals, the licence client's HttpClient), so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

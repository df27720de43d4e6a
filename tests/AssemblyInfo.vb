' The reader stand-in's field file is named by an environment variable, so tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

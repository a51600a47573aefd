' The tests share Class1's document and main-window holders, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

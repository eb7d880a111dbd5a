' The screens share one Windows Forms message loop and the program's global user state: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The tests drive one WinForms program through its default forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

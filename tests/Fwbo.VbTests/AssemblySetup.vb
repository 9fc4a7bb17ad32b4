' The web-mode tests set process environment variables (WEBRender, VBRSessionID): no test runs beside them.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

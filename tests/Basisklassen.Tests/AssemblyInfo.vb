' Die Tests teilen sich globalen Zustand (Globales.Datenbank, Programm.Konfiguration, Protokoll) und
' öffnen Fenster: sie laufen nacheinander.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

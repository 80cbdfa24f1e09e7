''' <date>18.02.2010 | 14.05.2009</date> 
''' <para>Funktion: Kategorietitel eines Midonas zeigen</para> 
Friend Class TitleBannerControl
End Class

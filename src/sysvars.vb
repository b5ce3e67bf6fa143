''' <summary>
''' Holds the plug-in's identity values as Object variables. Its reset routine restores the saved
''' table options to defaults (width "17", row height "0", cm, both adjustments off) and saves them.
''' </summary>
Module sysvars
	Public APP_ID As Object = "474FBDBB-F709-449C-AFAC-FC5A34529BB5"
	Public PLUGIN_VERSION As Object = "3.6.0.0"
	Public APP_NAME As Object = "Author-it Extras Plug-in - Table Tools"
	Public APP_SHORT_NAME As Object = "aitextrapi_table_tools"
	Public COPYRIGHT_MESSAGE As Object = "" 

	Public Sub ClearPluginSettingsThisPlugin()
        With My.Settings
            .DefAdjustRowHeight = False
            .DefAdjustTableWidth = False
            .DefTableWidth = "17"
            .DefRowHeight = "0"
            .DefUnits = "cm"
            .Save()
        End With

    End Sub
End Module

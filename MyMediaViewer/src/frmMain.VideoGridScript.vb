' Generates the markup and inline JavaScript for the video library grid and appends it all to the
' caller's StringBuilder. It emits one container div, then a script that loads row data
' synchronously from vidgridsource.json, builds a SlickGrid over a DataView and wires grid events
' back to the host through window.external. Column definitions and the two row-mapping blocks are
' each produced by walking g_videoGridColumnParams, so that collection's order sets the initial
' column order and its columnId values must match the JSON property names. The remaining script
' functions are entry points the host can call after load to reload data, change selection, toggle
' columns and read grid state.
Imports System.Text

Imports MyMediaViewer.EZFPGlobals
Imports MyMediaViewer.frmMain
Imports MyMediaViewer.modGlobalFunctions
Imports MyMediaViewer.MyMediaViewerEnums

Imports Ionic.Zip

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Public Methods"

    ''' <summary>Builds the video grid of library items.</summary>
    ''' <param name="pageHTML">The placeholder for the browser source code.</param>
    Public Sub doBuildVideoGrid(ByRef pageHTML As StringBuilder)

        ' The sort key and direction only change the header of the matching column: that column's
        ' name gets a ▲ (&#9650;) or ▼ (&#9660;) prefix, and it gets the header-sorted-column
        ' class.
        Dim sortparams As mediaSort = getVideoSortKeyParams()

        Dim blnAddLineFeed As Boolean = True
        ' The script later builds the grid into #gridcontainer, so this id and the selector passed
        ' to Slick.Grid must stay identical. The div is displayed inline only when videoPageView
        ' is GridView; otherwise it is emitted with display:none, so the grid is still built but
        ' hidden.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "<div style='position:absolute; top:70px; display:" & IIf(videoPageView = EZFPVideoPageView.GridView, "inline", "none") & ";' id=""gridcontainer"" class='gridcontainer-border'></div> ")


        blnAddLineFeed = True
        ' Everything from here to the closing script tag is one script block. Functions declared
        ' at its top level are global and can be called by the host after the page loads. Code
        ' inside the ready callback runs once, after the DOM is ready.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    <script type='text/javascript'> ")


        blnAddLineFeed = True
        ' SlickGrid calls this formatter for every cell of the columns that are given it. It
        ' ignores the cell value and asks the host for the cell's HTML, passing the column id plus
        ' the row's id and itemnum. Displayed content for those columns therefore comes from the
        ' VB side, not from the loaded JSON.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     function contentFormatter(row, cell, value, columnDef, dataContext) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        return window.external.videogrid_doRenderColumnData(columnDef.id, dataContext.id, dataContext.itemnum); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "} ")


        'declare global variables
        blnAddLineFeed = True
        ' Records which kind of right-click happened last: 0 until any right-click, 1 after a
        ' header context menu, 2 after a cell context menu. getContextType returns it so the host
        ' can decide which menu to show.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    var contexttype = 0; ")
        blnAddLineFeed = True
        ' While nonzero, the onSelectedRowsChanged handler sends no selection callbacks to the
        ' host. doSelectRowByIndex and doSetBypassSelectEvent set it, so selection changes made by
        ' the host do not echo back to it.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    var bypassSelectEvent = 0; ")
        blnAddLineFeed = True
        ' The DataView and the slickdata array are shared by the initial load and by
        ' doAddGridData. The DataView keys rows by their id property, so each loaded row must
        ' carry a unique id.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    var dataView = new Slick.Data.DataView(); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    var slickdata = []; ")
        blnAddLineFeed = True
        ' grid is assigned only inside the ajax success callback. The host must not call
        ' grid-related functions until that callback has run; if the request fails, grid stays
        ' undefined.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    var grid; ")


        ''start to build column string...
        blnAddLineFeed = True
        ' columns is assigned without var, so it becomes an implicit global. The column loop, the
        ' header-menu setup, updateColumnOrder and doToggleColumnVisibility all read or replace
        ' this same array.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    columns = [ ")

        Dim i As Integer = 0
        ' The counter i only controls comma placement: a comma goes before every column object
        ' except the first, so three columns produce {…},{…},{…}. The same pattern repeats in both
        ' row-mapping loops below.
        For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In g_videoGridColumnParams

            Dim thisColumn As ezfpGridColumnParams = kvp.Value

            i = i + 1 'increment column count
            If i > 1 Then
                blnAddLineFeed = True
                appendToStringBuilder(blnAddLineFeed, pageHTML, ",")
            End If


            blnAddLineFeed = False
            appendToStringBuilder(blnAddLineFeed, pageHTML, "{")
            blnAddLineFeed = False
            ' id and field are both the columnId. This matters because each row object is built
            ' with the same columnId keys, so field lookups and the formatter's columnDef.id line
            ' up with the row properties.
            appendToStringBuilder(blnAddLineFeed, pageHTML, "id: """ & thisColumn.columnId & """, ")
            blnAddLineFeed = False
            appendToStringBuilder(blnAddLineFeed, pageHTML, "field: """ & thisColumn.columnId & """, ")


            Select Case thisColumn.columnId

                ' These five ids are internal columns. They get only a name, a keyname and
                ' visibility 0, with no width, formatter or CSS class. doSetVisibleColumns drops
                ' them from the grid, but their values still go into every row object.
                ' isValidColumn in the script lists the same five ids, so the two lists must be
                ' kept in sync.
                Case "thumb", "id", "checksum", "bookmarks", "irating"
                    blnAddLineFeed = False
                    appendToStringBuilder(blnAddLineFeed, pageHTML, "name: """ & thisColumn.columnName & """, ")

                    blnAddLineFeed = False
                    appendToStringBuilder(blnAddLineFeed, pageHTML, "keyname: """ & thisColumn.columnName & """ ")
                    blnAddLineFeed = False
                    appendToStringBuilder(blnAddLineFeed, pageHTML, ",visibility: 0 ")
                Case Else

                    blnAddLineFeed = False
                    ' The displayed name carries the sort arrow, while keyname keeps the plain
                    ' columnName for menu titles such as Show 'X' and Hide 'X'. For example, if
                    ' the sort key is this column and asc is False, the name becomes ▼ followed by
                    ' two non-breaking spaces and the column name. Unsorted columns get the two
                    ' spaces with no arrow.
                    appendToStringBuilder(blnAddLineFeed, pageHTML, "name: """ & IIf(sortparams.key = thisColumn.columnId, IIf(sortparams.asc = True, "&#9650;", "&#9660;"), "") & " &nbsp;&nbsp;" & thisColumn.columnName & """, ")
                    blnAddLineFeed = False
                    ' width is emitted with no trailing comma, so every property appended after it
                    ' in this branch starts with its own leading comma.
                    appendToStringBuilder(blnAddLineFeed, pageHTML, "width: " & thisColumn.columnWidth & "")

                    If sortparams.key = thisColumn.columnId Then
                        blnAddLineFeed = True
                        appendToStringBuilder(blnAddLineFeed, pageHTML, ",headerCssClass: ""header-sorted-column"" ")
                    End If

                    ' Of the two ids listed here, only itemnum can reach this branch, because id
                    ' is handled by the internal-column case above. itemnum cells therefore show
                    ' the raw data value, and every other visible column goes through
                    ' contentFormatter.
                    Select Case thisColumn.columnId
                        Case "itemnum", "id"
                        Case Else
                            blnAddLineFeed = False
                            appendToStringBuilder(blnAddLineFeed, pageHTML, ",formatter: contentFormatter ")
                    End Select


                    Select Case thisColumn.columnId
                        ' Alignment is chosen by column id. Numeric-looking fields are
                        ' right-aligned, filename and title also get the gezfp-editable class,
                        ' thumbnail is centred as an image cell, and every other id is
                        ' left-aligned.
                        Case "itemnum", "filedate", "filesize", "kbps", "plays", "dimensions", "length", "addeddate", "fps"
                            blnAddLineFeed = True
                            appendToStringBuilder(blnAddLineFeed, pageHTML, ",cssClass: ""cell-align-right"" ")
                        Case "filename", "title"
                            blnAddLineFeed = True
                            appendToStringBuilder(blnAddLineFeed, pageHTML, ",cssClass: ""cell-align-left gezfp-editable"" ")
                        Case "thumbnail"
                            blnAddLineFeed = True
                            appendToStringBuilder(blnAddLineFeed, pageHTML, ",cssClass: ""cell-align-center gimage-cell"" ")
                        Case Else
                            blnAddLineFeed = True
                            appendToStringBuilder(blnAddLineFeed, pageHTML, ",cssClass: ""cell-align-left"" ")
                    End Select


                    blnAddLineFeed = False
                    appendToStringBuilder(blnAddLineFeed, pageHTML, ",keyname: """ & thisColumn.columnName & """ ")
                    ' thumbnail is always emitted visible, whatever its stored columnVisibility.
                    ' Its Hide menu item is also disabled in onBeforeMenuShow, so the header menu
                    ' cannot hide it.
                    If thisColumn.columnId.Equals("thumbnail") Then
                        blnAddLineFeed = False
                        appendToStringBuilder(blnAddLineFeed, pageHTML, ",visibility: 1 ")
                    Else
                        ' Only the exact string "hidden" hides a column. Any other value,
                        ' including an empty one, yields visibility 1.
                        Select Case thisColumn.columnVisibility
                            Case "hidden"
                                blnAddLineFeed = False
                                appendToStringBuilder(blnAddLineFeed, pageHTML, ",visibility: 0 ")
                            Case Else
                                blnAddLineFeed = False
                                appendToStringBuilder(blnAddLineFeed, pageHTML, ",visibility: 1 ")
                        End Select

                    End If

            End Select

            blnAddLineFeed = False
            appendToStringBuilder(blnAddLineFeed, pageHTML, "}")

        Next

        blnAddLineFeed = True
        ' Closes the columns array and sets the grid options. Rows are fixed at 160 pixels high.
        ' Column reordering is enabled, which is what fires the onColumnsReordered handler further
        ' down.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          ]; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          options = { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            enableCellNavigation: true, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            syncColumnCellResize: true, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            enableColumnReorder: true, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            rowHeight: 160 ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }; ")

        blnAddLineFeed = True
        ' The object literal is evaluated inside the loop, so each column gets its own fresh items
        ' array. onBeforeMenuShow then edits that array in place: changes persist between openings
        ' of the same column's menu but never leak into other columns.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    for (var i = 0; i < columns.length; i++) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        columns[i].header = { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          menu: { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            items: [ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                iconCssClass: ""icon-sort-asc"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                title: ""Sort ascending"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                command: ""ASC"" ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              }, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                iconCssClass: ""icon-sort-desc"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                title: ""Sort descending"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                command: ""DESC"" ")
        blnAddLineFeed = True
        ' spacer is set on this item and on the Auto-fit item; the header menu plugin receives
        ' these item objects as they are.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                ,spacer: true ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              }, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                iconCssClass: ""icon-none"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                title: ""Auto-fit columns"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                command: ""FIT"" ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                ,spacer: true ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              }, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                iconCssClass: ""icon-none"", ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                title: ""hide"", ")
        blnAddLineFeed = True
        ' The command is only the prefix HIDE:. The onCommand handler appends the clicked column's
        ' id, so hiding the title column sends HIDE:title with 0. The lowercase title "hide" is
        ' replaced with Hide 'keyname' every time the menu opens.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                command: ""HIDE:"" ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "              } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            ] ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        }; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      } ")


        blnAddLineFeed = True
        ' jQuery runs this callback once the DOM is ready. Because the request is synchronous
        ' (async false), the success function runs to completion before the ready callback
        ' returns. Every grid-building step lives inside success, so on failure no grid, plugins
        ' or handlers are created.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      $(function () {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    $.ajax({ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      url: 'vidgridsource.json', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      contentType: 'application/json; charset=utf-8', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      dataType:'json', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      async: false, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      type:'GET', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      success: function(data){ ")

        blnAddLineFeed = True
        ' The generated loop copies only the properties named by the grid's columns. For example,
        ' with columns itemnum and title it emits slickdata[i] = { itemnum: data[i].itemnum,
        ' title: data[i].title }. Extra JSON properties are dropped, and a column missing from the
        ' JSON becomes undefined in every row.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          for (var i=0;i<data.length;i++){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                slickdata[i] = {")
        ' The counter is reset so the comma logic restarts for the property list of the row
        ' object.
        i = 0
        For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In g_videoGridColumnParams

            Dim thisColumn As ezfpGridColumnParams = kvp.Value

            i = i + 1 'increment column count
            If i > 1 Then
                blnAddLineFeed = True
                appendToStringBuilder(blnAddLineFeed, pageHTML, ",")
            End If
            blnAddLineFeed = False
            appendToStringBuilder(blnAddLineFeed, pageHTML, "                  " & thisColumn.columnId & ": data[i]." & thisColumn.columnId)
        Next
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                };")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }")

        blnAddLineFeed = True
        ' Items are placed in the DataView before the grid is constructed, so the grid renders
        ' with data from the start.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     dataView.setItems(slickdata); ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    grid = new Slick.Grid(""#gridcontainer"", dataView, columns, options); ")
        blnAddLineFeed = True
        ' RowSelectionModel makes getSelectedRows and setSelectedRows work in row indexes. Every
        ' selection function below relies on that.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    grid.setSelectionModel(new Slick.RowSelectionModel()); ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    var headerMenuPlugin = new Slick.Plugins.HeaderMenu({}); ")
        blnAddLineFeed = True
        ' Dispatches header-menu commands by substring test. FIT autosizes and then reports the
        ' new widths. SHOWALL and any SHOW:<id> pass the command through with 1. HIDE: gets the
        ' column id appended and is sent with 0. Anything else, meaning ASC or DESC, becomes a
        ' sort request for the clicked column.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        headerMenuPlugin.onCommand.subscribe(function(e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          if (args.command == 'FIT'){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             grid.autosizeColumns(); ")
        blnAddLineFeed = True
        ' saveGridColumns is a function declaration further down inside this same success
        ' function. Declarations are hoisted, so it is already callable here.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             saveGridColumns();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }else if (args.command.indexOf('SHOWALL') > -1){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridToggleColumn(args.command, 1); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }else if (args.command.indexOf('SHOW') > -1){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridToggleColumn(args.command, 1); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }else if (args.command.indexOf('HIDE') > -1){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridToggleColumn(args.command + args.column.id, 0); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }else{ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridSort(args.column.id, args.command); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        }); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        grid.registerPlugin(headerMenuPlugin); ")
        blnAddLineFeed = True
        ' AutoTooltips is registered with enableForHeaderCells, so header cells get tooltips as
        ' well as data cells.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        grid.registerPlugin( new Slick.AutoTooltips({ enableForHeaderCells: true }) ); ")

        blnAddLineFeed = True
        ' Narrows the grid to columns whose visibility is 1. Without this call the grid would show
        ' every defined column, including the five internal ones. doSetVisibleColumns is a
        ' top-level declaration, so it is hoisted and available here.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    doSetVisibleColumns(); ")



        blnAddLineFeed = True
        ' Rebuilds the dynamic part of the menu on every opening. The first loop runs backwards so
        ' splice does not skip the item after a removed one, and it removes every command
        ' containing SHOW, which covers both SHOW:<id> and SHOWALL. The handler then re-adds items
        ' for the current state. Example: with filesize and plays hidden, the menu becomes Sort
        ' ascending, Sort descending, Auto-fit, Hide, Show for each hidden column, then Show all
        ' columns.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     headerMenuPlugin.onBeforeMenuShow.subscribe(function(e, args) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var menu = args.menu;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = menu.items.length - 1; i >= 0; i--) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 if (menu.items[i].command.indexOf('SHOW') > -1){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     menu.items.splice(i, 1);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     if (isValidColumn(columns[i].id) == true){ ")


        blnAddLineFeed = True
        ' This reads the script-side visibility flag, which doToggleColumnVisibility updates. The
        ' Show entries therefore reflect toggles made after the page loaded, not just the values
        ' emitted by VB.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             if (columns[i].visibility == 0){")
        blnAddLineFeed = True
        ' The scan over existing items stops at the first match because the callback returns
        ' false. It keeps one SHOW entry per column id even if the loop meets the same id twice.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 var hasmenuitem = 0;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 jQuery.each(menu.items, function (index, command) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                     if (command.command == 'SHOW:' + columns[i].id){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                         hasmenuitem = 1;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                         return false;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                     }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 });")


        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             if (hasmenuitem == 0){")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 menu.items.push({")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 iconCssClass: 'icon-none',")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 title: 'Show \'' + columns[i].keyname + '\'',")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 command: 'SHOW:' + columns[i].id")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 });")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             }")


        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     }")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")


        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             jQuery.each(menu.items, function (index, command) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 if (command.command == 'HIDE:'){")
        blnAddLineFeed = True
        ' The Hide entry is relabelled with the clicked column's keyname rather than its name, so
        ' the sort arrow and spacing never appear in the menu text.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     command.title = 'Hide \'' + args.column.keyname + '\'';")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     if (args.column.id == 'thumbnail'){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             command.disabled = true;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 }")

        blnAddLineFeed = True
        ' Sorting is disabled for the thumbnail, tags, itemnum and fps headers by disabling both
        ' the ASC and DESC items. Plain header clicks on these columns still reach onHeaderClick.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 if (args.column.id == 'thumbnail' || args.column.id == 'tags' || args.column.id == 'itemnum' || args.column.id == 'fps'){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     if (command.command == 'ASC' || command.command == 'DESC'){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         command.disabled = true;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             });")


        ' Show all columns is appended last on every opening, even when no column is hidden,
        ' because the splice loop removed the previous one.
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 menu.items.push({")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 iconCssClass: 'icon-none',")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 title: 'Show all columns',")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 command: 'SHOWALL'")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                                 });")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     });")

        blnAddLineFeed = True
        ' Guards against a header click that arrives right after a column resize. onColumnsResized
        ' sets the flag, and the next onHeaderClick skips its sort and clears the flag. Only one
        ' click is swallowed per resize.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      var resizeevent = false; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onMouseLeave.subscribe(function(e, args) { ")
        blnAddLineFeed = True
        ' anividpreview must be defined on the page for these handlers. When it is greater than
        ' zero, leaving the grid tells the host to stop the preview by passing 0 for all three
        ' arguments.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         if (anividpreview > 0) {window.external.doMovieThumbPreview(0, 0, 0);} ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onMouseEnter.subscribe(function(e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         if (anividpreview > 0) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          var cell = args.grid.getCellFromEvent(e); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          var item = dataView.getItem(cell.row); ")
        blnAddLineFeed = True
        ' The row under the mouse is looked up in the DataView, and its id and itemnum minus one
        ' go to the host. For example, itemnum 5 is sent as 4.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          window.external.doMovieThumbPreview(1, item.id, item.itemnum - 1); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onHeaderClick.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         if (resizeevent == false){ ")
        blnAddLineFeed = True
        ' A plain header click sends an empty direction, unlike the header menu, which sends ASC
        ' or DESC.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridSort(args.column.id, """"); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         resizeevent = false;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")

        blnAddLineFeed = True
        ' After a drag, updateColumnOrder merges the new visible order into the full columns
        ' array. The handler then reports the position of every column, hidden ones included.
        ' Example: the final order [C,B,A,D] reports C at 0, B at 1, A at 2 and D at 3.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onColumnsReordered.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         updateColumnOrder();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridColumnReorder(columns[i].id, i);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")


        blnAddLineFeed = True
        ' These two handlers only record which area was right-clicked. No menu is shown here; the
        ' host reads the value through getContextType.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onHeaderContextMenu.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         contexttype = 1;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onContextMenu.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         contexttype = 2;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onColumnsResized.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         resizeevent = true;")
        blnAddLineFeed = True
        ' The flag is set before anything else so the header click that follows a resize is
        ' ignored. Widths are then pushed to the host by saveGridColumns.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         resizeMe();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         saveGridColumns();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onDblClick.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        ' The column is found from the cell under the double-click. thumbnail, title and filename
        ' are excluded, so only double-clicks on other columns reach doGridDoubleClickEvent.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         var columnid = grid.getColumns()[grid.getCellFromEvent(e).cell].id; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     switch(columnid){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'thumbnail':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'title':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'filename':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             break;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         default: ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             window.external.doGridDoubleClickEvent();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             break;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")


        blnAddLineFeed = True
        ' Unless bypassed, the host gets one call per selected row index, followed by a completion
        ' call with all indexes joined by commas. For example, rows [2,5] produce calls with 2 and
        ' 5, then "2,5". The item looked up inside the loop is not passed anywhere.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      grid.onSelectedRowsChanged.subscribe(function (e, args) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             if (bypassSelectEvent == 0){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 var selectedIndexes = grid.getSelectedRows();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 jQuery.each(selectedIndexes, function (index, value) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     var item = dataView.getItemByIdx(value);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     window.external.videogrid_doGridItemSelectionEvent(value); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 });")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 window.external.videogrid_doGridItemSelectionEventComplete(args.rows.toString()); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      }); ")

        blnAddLineFeed = True
        ' getColumns returns only the columns currently set on the grid, so only visible columns
        ' report their widths. The final call follows the per-column reports.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      function saveGridColumns(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         var cols = grid.getColumns();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = 0; i < cols.length; i++) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.videogrid_doGridColumnResize(cols[i].id, cols[i].width); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         window.external.videogrid_doSaveGridColumnData(); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "      } ")

        blnAddLineFeed = True
        ' Rebuilds the full columns array from the grid's new visible order while hidden columns
        ' keep their slots. Each slot holding a visible column takes the next column from the
        ' grid's order. Example: columns [A,B,C,D] with B hidden and the grid dragged to [C,A,D]
        ' gives [C,B,A,D].
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         function updateColumnOrder() { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            var current = grid.getColumns().slice(0); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            var ordered = new Array(columns.length); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            for (var i = 0; i < ordered.length; i++) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "               if ( grid.getColumnIndex(columns[i].id) === undefined ) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                  ordered[i] = columns[i]; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "               } else { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                  ordered[i] = current.shift(); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "               } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "            columns = ordered; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         } ")
        blnAddLineFeed = True
        ' These run last in the initial success callback: the canvas is resized, and the host is
        ' asked to re-highlight its selected rows in the grid it just built.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.resizeCanvas(); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     window.external.videogrid_doHighlightSelectedRowsinGrid();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     }, ")
        blnAddLineFeed = True
        ' The error callback is empty, so a failed load leaves no grid and sends no host
        ' notification.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     error: function(request, status, error){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     }); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "}) ")


        blnAddLineFeed = True
        ' Uses the order of the columns array, so after updateColumnOrder, re-applying visibility
        ' keeps the user's drag order.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    function doSetVisibleColumns() {  ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       var visibleColumns = [];")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             if (columns[i].visibility == 1){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 visibleColumns.push(columns[i]);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.setColumns(visibleColumns);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    }  ")


        blnAddLineFeed = True
        ' Returns false only for the five internal column ids and true for every other id. It is
        ' used to keep internal columns out of the Show menu entries and out of
        ' doToggleColumnVisibility.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    function isValidColumn(columnid) {  ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     var valid = false; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     switch(columnid){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'thumb':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'id':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'checksum':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'bookmarks':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         case 'irating':")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             break;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         default: ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             valid = true;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                             break;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     return valid;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    }  ")


        blnAddLineFeed = True
        ' Sets visibility to v for the named column, or for every non-internal column when
        ' columnid is ALL, then rebuilds the visible set. Internal columns are skipped entirely,
        ' so they are never added to the grid even though their flag is 0. Example: ("plays", 0)
        ' drops plays and keeps every other visible column in order.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    function doToggleColumnVisibility(columnid, v) {  ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       var visibleColumns = [];")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = 0; i < columns.length; i++) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             if (isValidColumn(columns[i].id) == true){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 if (columns[i].id == columnid || columnid == 'ALL'){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     columns[i].visibility = v;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 if (columns[i].visibility == 1){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                     visibleColumns.push(columns[i]);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.setColumns(visibleColumns);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    }  ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    function doScrollRowIntoView(idx) {  ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          grid.scrollRowIntoView(idx);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    }  ")

        blnAddLineFeed = True
        ' Adds idx to the current selection when isselected is 1 and removes every occurrence of
        ' it otherwise. The row is scrolled into view only when it is being selected and
        ' scrollintoview is 1.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    function doToggleRowSelection(idx, isselected, scrollintoview) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       var selectedRows = grid.getSelectedRows();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       if (isselected == 1){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          selectedRows = selectedRows.concat(idx);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       }else{")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          selectedRows = selectedRows.filter(function(index) {return index != idx;});")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       }  ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       grid.setSelectedRows(selectedRows);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       if (isselected == 1 && scrollintoview == 1){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          grid.scrollRowIntoView(idx);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "       }  ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    }  ")

        blnAddLineFeed = True
        ' Reloads rows from the same JSON source. With init set to 1, each new row is appended to
        ' the existing DataView, so ids must not clash with rows already present. Any other value
        ' replaces all rows. The grid is then redrawn, visibility is re-applied, and the host is
        ' notified through AddGridDataComplete.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doAddGridData(init){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         slickdata = []; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    $.ajax({ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      url: 'vidgridsource.json', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      contentType: 'application/json; charset=utf-8', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      dataType:'json', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      async: false, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      type:'GET', ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                      success: function(data){ ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          for (var i=0;i<data.length;i++){")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                slickdata[i] = {")
        ' The comma counter is reset for this second copy of the row mapping. It must produce the
        ' same property set as the initial load so both paths build identical row objects.
        i = 0
        For Each kvp As KeyValuePair(Of String, ezfpGridColumnParams) In g_videoGridColumnParams

            Dim thisColumn As ezfpGridColumnParams = kvp.Value

            i = i + 1 'increment column count
            If i > 1 Then
                blnAddLineFeed = True
                appendToStringBuilder(blnAddLineFeed, pageHTML, ",")
            End If
            blnAddLineFeed = False
            appendToStringBuilder(blnAddLineFeed, pageHTML, "                  " & thisColumn.columnId & ": data[i]." & thisColumn.columnId)

        Next
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                };")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          }")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         if (init == 1){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             for (var j=0;j<slickdata.length;j++){ dataView.addItem(slickdata[j]); }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }else{ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             dataView.setItems(slickdata); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.invalidate();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.render();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         doSetVisibleColumns(); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         window.external.AddGridDataComplete(); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     }, ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     error: function(request, status, error){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "     }); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' Deletes by DataView id, not by row index, and then forces a full redraw.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function deleteRowById(id){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             dataView.deleteItem(id);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             grid.invalidate();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             grid.render();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' Changes one property of the row with this id and pushes it back through updateItem
        ' inside a begin/end pair. Only row itemnum minus one is invalidated, so this redraw
        ' assumes row indexes follow itemnum. Example: itemnum 12 redraws row 11.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function updateRowDataById(id, columnname, columnvalue){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var item = dataView.getItemById(id);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             item[columnname] = columnvalue;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             dataView.beginUpdate();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             dataView.updateItem(id, item);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             dataView.endUpdate();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             grid.invalidateRow(item['itemnum'] - 1);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             grid.render();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")


        blnAddLineFeed = True
        ' Returns the first entry in the grid's selected-rows list, or -1 when nothing is
        ' selected. The callback returns false so the scan stops after one value.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function getIndexOfSelectedRow(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var selectedIndex = -1;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var selectedIndexes = grid.getSelectedRows();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             jQuery.each(selectedIndexes, function (index, value) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 selectedIndex = value;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 return false;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             });")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             return selectedIndex;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' idx is a position in the DataView, not an id. The value comes from the stored row
        ' object, not from the formatter output.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function getRowDataByIndex(idx, columnname){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var item = dataView.getItemByIdx(idx);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             return item[columnname];")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function getSelectedGridRowsCount(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var selectedIndexes = grid.getSelectedRows();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             return selectedIndexes.length;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doClearSelectedRows(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             grid.setSelectedRows([]);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' idx is a comma-separated string; for example, "3,7,9" selects rows [3,7,9].
        ' bypassSelectEvent is set before setSelectedRows and reset to 0 right after, so the
        ' change handler sees bse during this call. The scroll uses parseInt on the whole string,
        ' which reads only the leading number, here 3.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doSelectRowByIndex(idx, scrollintoview, bse){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         bypassSelectEvent = bse;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         var rows = [];")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var idxs = idx.split(',');")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             jQuery.each(idxs, function (index, value) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 rows.push(parseInt(value));")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             });")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.setSelectedRows(rows);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         bypassSelectEvent = 0;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         if (scrollintoview == 1){grid.scrollRowIntoView(parseInt(idx));}")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")


        blnAddLineFeed = True
        ' Lets the host set the bypass flag directly. It stays set until changed again, or until
        ' doSelectRowByIndex resets it to 0.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doSetBypassSelectEvent(bse){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         bypassSelectEvent = bse;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' Selects every DataView row index not currently selected. Example: 5 rows with [1,3]
        ' selected become [0,2,4]. The completion callback is sent explicitly with the new list,
        ' here "0,2,4", whatever the bypass flag.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doInvertSelectedGridRows(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          var selectedRows = grid.getSelectedRows();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          var rows = [];")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "          for (var i = 0; i < dataView.getLength(); i++) { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             if ( jQuery.inArray(i, selectedRows) == -1 ) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "                 rows.push(i);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "           }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.setSelectedRows(rows);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         window.external.videogrid_doGridItemSelectionEventComplete(rows.toString()); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' Selects indexes 0 to getLength minus one. Unlike the invert function, it makes no
        ' explicit host call; the host hears about the change only through the
        ' onSelectedRowsChanged handler when the bypass flag is 0.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doSelectAllGridRows(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         var rows = [];")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         for (var i = 0; i < dataView.getLength(); i++) {")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             rows.push(i);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         }")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.setSelectedRows(rows);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")


        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doAutoFitColumns(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         grid.autosizeColumns();")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' p is split on a colon: the first part is the row index to select, with scrolling and no
        ' bypass, and the second part goes to the host with rating r. For example, "4:123" selects
        ' row 4 and then sends r and "123".
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function doSetRowRating(r, p){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             var params = p.split(':');")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             doSelectRowByIndex(params[0], 1, 0);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "             window.external.doSetContentRating(r, params[1]);")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        ' Uses document.createStyleSheet where the browser provides it; otherwise it appends a
        ' link element to the document head.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function loadStyleSheet(src){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         if (document.createStyleSheet) document.createStyleSheet(src); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         else { ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         var stylesheet = document.createElement('link'); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         stylesheet.href = src; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         stylesheet.rel = 'stylesheet'; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         stylesheet.type = 'text/css'; ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         document.getElementsByTagName('head')[0].appendChild(stylesheet); ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         } ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        function getContextType(){ ")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "         return contexttype;")
        blnAddLineFeed = True
        appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")

        ' This function is emitted only when smooth scrolling is checked at the moment the page is
        ' built. The host must not call it on a page generated with the setting off. It recolours
        ' every element with the nicescroll-rails class and gives its first child a 1px solid
        ' border and the cursor colour.
        If frmSettings.chkSmoothScrolling.Checked = True Then
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "        function updateNiceScrollCSS(backColor, borderColor, cursorColor){ ")
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "         $('.nicescroll-rails').each(function(){")
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "             $(this).css('background-color', backColor);")
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "             $(this).children(':first').css({'border-color': borderColor,'border-width':'1px','border-style':'solid'});")
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "             $(this).children(':first').css('background-color', cursorColor);")
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "         }); ")
            blnAddLineFeed = True
            appendToStringBuilder(blnAddLineFeed, pageHTML, "        } ")
        End If


        blnAddLineFeed = True
        ' Closes the single script block opened before contentFormatter. Every function above,
        ' except those declared inside the ready callback, lives at the top level of this block.
        appendToStringBuilder(blnAddLineFeed, pageHTML, "    </script> ")

    End Sub

#End Region

End Class

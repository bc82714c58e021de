/*
 * Wraps a grid control held in ocx as the typed interface MidaVan.IsgGrid, forwarding each public
 * method to it and raising .NET events for the control's event interface. Every forwarding method
 * first checks ocx and throws InvalidActiveXStateException naming itself while it is null, so none
 * of them work until AttachInterfaces has stored the control. Short overloads fill the omitted
 * arguments with fixed values, some by calling the interface method directly and some by invoking
 * it through reflection with a complete argument array. AttachInterfaces sets ocx, CreateSink
 * connects an event multicaster to it and keeps the connection cookie, DetachSink releases that
 * cookie, and the RaiseOn methods pass each incoming event to its subscribers.
 */
namespace AxMidaVan
{
    public partial class AxSGGrid : AxHostStandIn.AxHost
    {
        /// <summary>
        /// The layout text and its format go to the control unchanged; nothing here checks the
        /// string, so an empty or null value is passed on as given.
        /// </summary>
        public virtual void LoadLayoutString(System.String layoutString, MidaVan.sgLayoutFormat format)
        {
            // The check comes before any use of ocx so that an unattached control fails with
            // InvalidActiveXStateException, carrying this method's name and the MethodInvoke kind,
            // rather than with NullReferenceException; every forwarding method below opens with
            // the same guard.
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadLayoutString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.LoadLayoutString(layoutString, format);
        }
        /// <summary>
        /// Fills the three omitted parameters and calls the interface method by reflection: for
        /// ExportData("out.txt", f) the array becomes {"out.txt", f, the zero value of
        /// sgExportFlag, ",", ""}.
        /// </summary>
        public virtual void ExportData(System.String filePath, MidaVan.sgDataFormat dataFormat)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The array length must equal the interface method's parameter count and each element
            // must fit its parameter type, otherwise Invoke throws TargetParameterCountException
            // or ArgumentException.
            object[] args = new object[5];
            args[0] = filePath;
            args[1] = dataFormat;
            args[2] = default(MidaVan.sgExportFlag);
            args[3] = ",";
            args[4] = "";
            // GetMethod searches IsgGrid by name alone, so it would throw AmbiguousMatchException
            // if that interface declared more than one ExportData.
            System.Reflection.MethodInfo method = typeof(MidaVan.IsgGrid).GetMethod("ExportData");
            // Invoke wraps any exception thrown by the control in TargetInvocationException,
            // whereas the overloads that call ocx directly let it surface as thrown.
            method.Invoke(ocx, args);
        }
        /// <summary>
        /// Exports as an Excel spreadsheet with the given export flags, which the program passes by
        /// the name ExportFilter.
        /// </summary>
        public virtual void ExportData(System.String filePath, MidaVan.sgExportFlag ExportFilter)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Only the path and the flags come from the caller; the format is fixed to
            // sgExportExcelXXSpreadsheet and no separators are passed. Since a constant 0 converts
            // to both sgDataFormat and sgExportFlag, ExportData(path, 0) matches this overload and
            // the sgDataFormat one equally and does not compile; cast the 0 to the intended enum.
            ocx.ExportData(filePath, MidaVan.sgDataFormat.sgExportExcelXXSpreadsheet, ExportFilter);
        }
        /// <summary>
        /// Passes all five values straight through; use it whenever a flag, separator or format
        /// other than the fixed ones of the shorter overloads is needed.
        /// </summary>
        public virtual void ExportData(System.String filePath, MidaVan.sgDataFormat dataFormat, MidaVan.sgExportFlag flags, System.String cellSeparator, System.String rowSeparator)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ExportData(filePath, dataFormat, flags, cellSeparator, rowSeparator);
        }

        /// <summary>
        /// Same filling as the short ExportData without the path: the four-element array is
        /// {dataFormat, the zero sgExportFlag, ",", ""}.
        /// </summary>
        public virtual System.String ExportDataString(MidaVan.sgDataFormat dataFormat)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportDataString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[4];
            args[0] = dataFormat;
            args[1] = default(MidaVan.sgExportFlag);
            args[2] = ",";
            args[3] = "";
            System.Reflection.MethodInfo method = typeof(MidaVan.IsgGrid).GetMethod("ExportDataString");
            // Invoke returns object; the cast throws InvalidCastException if the control returns a
            // non-string value, while a null result comes back as null.
            return (System.String)method.Invoke(ocx, args);
        }

        /// <summary>
        /// The full form; all four values reach the control unchanged and its string is returned
        /// directly, without reflection.
        /// </summary>
        public virtual System.String ExportDataString(MidaVan.sgDataFormat dataFormat, MidaVan.sgExportFlag flags, System.String cellSeparator, System.String rowSeparator)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportDataString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ExportDataString(dataFormat, flags, cellSeparator, rowSeparator);
        }

        /// <summary>
        /// Unlike the export overloads, no flag is filled in: ImportData("in.txt", f) invokes with
        /// {"in.txt", f, ",", ""}, which matches the four parameters of the overload below.
        /// </summary>
        public virtual void ImportData(System.String filePath, MidaVan.sgDataFormat dataFormat)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImportData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[4];
            args[0] = filePath;
            args[1] = dataFormat;
            args[2] = ",";
            args[3] = "";
            System.Reflection.MethodInfo method = typeof(MidaVan.IsgGrid).GetMethod("ImportData");
            method.Invoke(ocx, args);
        }
        /// <summary>
        /// Direct call with caller-chosen separators; ImportData(p, f, ",", "") matches the array
        /// the short overload builds.
        /// </summary>
        public virtual void ImportData(System.String filePath, MidaVan.sgDataFormat dataFormat, System.String cellSeparator, System.String rowSeparator)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImportData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ImportData(filePath, dataFormat, cellSeparator, rowSeparator);
        }

        /// <summary>
        /// Takes the data text itself instead of a path and supplies the same comma and empty
        /// string as ImportData does.
        /// </summary>
        public virtual void ImportDataString(System.String data, MidaVan.sgDataFormat dataFormat)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImportDataString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[4];
            args[0] = data;
            args[1] = dataFormat;
            args[2] = ",";
            args[3] = "";
            System.Reflection.MethodInfo method = typeof(MidaVan.IsgGrid).GetMethod("ImportDataString");
            method.Invoke(ocx, args);
        }
        /// <summary>
        /// Direct call; the data string and both separators are forwarded as given.
        /// </summary>
        public virtual void ImportDataString(System.String data, MidaVan.sgDataFormat dataFormat, System.String cellSeparator, System.String rowSeparator)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ImportDataString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ImportDataString(data, dataFormat, cellSeparator, rowSeparator);
        }

        /// <summary>
        /// Supplies -1 for both firstRowPos and rowCount, the zero sgExportFlag and an empty
        /// template, then invokes through reflection; the values are boxed ints, matching the int
        /// parameters of the full overload.
        /// </summary>
        public virtual void ExportHTML(System.String filePath)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportHTML", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[5];
            args[0] = filePath;
            args[1] = - 1;
            args[2] = - 1;
            args[3] = default(MidaVan.sgExportFlag);
            args[4] = "";
            System.Reflection.MethodInfo method = typeof(MidaVan.IsgGrid).GetMethod("ExportHTML");
            method.Invoke(ocx, args);
        }
        /// <summary>
        /// Direct call; the row start, row count, flags and template go to the control unchanged,
        /// with no range check here.
        /// </summary>
        public virtual void ExportHTML(System.String filePath, int firstRowPos, int rowCount, MidaVan.sgExportFlag flags, System.String hTMLTemplate)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportHTML", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ExportHTML(filePath, firstRowPos, rowCount, flags, hTMLTemplate);
        }

        /// <summary>
        /// The string form of the short ExportHTML: the same -1, -1, zero flag and empty template
        /// without a path, with the invoked result cast back to string.
        /// </summary>
        public virtual System.String ExportHTMLString()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportHTMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            object[] args = new object[4];
            args[0] = - 1;
            args[1] = - 1;
            args[2] = default(MidaVan.sgExportFlag);
            args[3] = "";
            System.Reflection.MethodInfo method = typeof(MidaVan.IsgGrid).GetMethod("ExportHTMLString");
            return (System.String)method.Invoke(ocx, args);
        }
        /// <summary>
        /// Direct call that returns the control's string; ExportHTMLString(-1, -1,
        /// default(MidaVan.sgExportFlag), "") matches the parameterless overload.
        /// </summary>
        public virtual System.String ExportHTMLString(int firstRowPos, int rowCount, MidaVan.sgExportFlag flags, System.String hTMLTemplate)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExportHTMLString", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.ExportHTMLString(firstRowPos, rowCount, flags, hTMLTemplate);
        }

        /// <summary>
        /// Returns the control's sgGridHitTest for the point; x and y are not converted here, so
        /// callers must already use the units the control expects.
        /// </summary>
        public virtual MidaVan.sgGridHitTest HitTest(float x, float y)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HitTest", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.HitTest(x, y);
        }

        /// <summary>
        /// The three ref parameters are handed to the control by reference, so after the call
        /// rowKey, colKey and cellKind hold whatever the control left in them.
        /// </summary>
        public virtual MidaVan.sgGridHitTest HitTestEx(float x, float y, ref int rowKey, ref System.String colKey, ref MidaVan.sgCellKind cellKind)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HitTestEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.HitTestEx(x, y, ref rowKey, ref colKey, ref cellKind);
        }

        /// <summary>
        /// topMostObject is passed by reference, so the control can replace the caller's object
        /// with the one it finds at the point.
        /// </summary>
        public virtual MidaVan.sgGridHitTest HitTestObject(float x, float y, ref System.Object topMostObject)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HitTestObject", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.HitTestObject(x, y, ref topMostObject);
        }

        /// <summary>
        /// Takes no arguments; any loading work and its cost belong to the control.
        /// </summary>
        public virtual void LoadAllRecords()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadAllRecords", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.LoadAllRecords();
        }

        /// <summary>
        /// Both counts go to the control without a range check, so any limit on negative or large
        /// values is applied there.
        /// </summary>
        public virtual void Scroll(int rowCount, int colCount)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Scroll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.Scroll(rowCount, colCount);
        }

        /// <summary>
        /// MoveFirst, MoveLast, MoveNext and MovePrevious below all take no arguments and only
        /// differ in the interface method they call.
        /// </summary>
        public virtual void MoveFirst()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MoveFirst", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.MoveFirst();
        }

        public virtual void MoveLast()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MoveLast", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.MoveLast();
        }

        /// <summary>
        /// The row count and the bookmark object are forwarded unchanged; the bookmark is not
        /// inspected or converted here.
        /// </summary>
        public virtual void MoveRelative(int rows, System.Object bookmark)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MoveRelative", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.MoveRelative(rows, bookmark);
        }

        public virtual void MoveNext()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MoveNext", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.MoveNext();
        }

        public virtual void MovePrevious()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MovePrevious", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.MovePrevious();
        }

        /// <summary>
        /// Takes a row key, the same kind of parameter ExpandRow, RefetchRow and get_Cell take,
        /// rather than a row position.
        /// </summary>
        public virtual void MoveToRowKey(int rowKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MoveToRowKey", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.MoveToRowKey(rowKey);
        }

        /// <summary>
        /// Returns the control's SGRange; the four bounds are passed in left, top, right, bottom
        /// order, so swapping arguments here changes the range.
        /// </summary>
        public virtual MidaVan.SGRange CreateRange(MidaVan.sgRangeType type, int left, int top, int right, int bottom)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateRange", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CreateRange(type, left, top, right, bottom);
        }

        /// <summary>
        /// Forwards the row key; what is fetched again is decided by the control.
        /// </summary>
        public virtual void RefetchRow(int rowKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RefetchRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RefetchRow(rowKey);
        }

        /// <summary>
        /// The first and last column positions are forwarded as a pair; AutoSizeRows below does the
        /// same for rows.
        /// </summary>
        public virtual void AutoSizeColumns(int firstColPos, int lastColPos)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoSizeColumns", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AutoSizeColumns(firstColPos, lastColPos);
        }

        public virtual void AutoSizeRows(int firstRowPos, int lastRowPos)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AutoSizeRows", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AutoSizeRows(firstRowPos, lastRowPos);
        }

        /// <summary>
        /// No arguments; the drag is started by the control itself.
        /// </summary>
        public virtual void OLEDrag()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("OLEDrag", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.OLEDrag();
        }

        /// <summary>
        /// Calls the full interface method directly with rowDim 1, colDim 0, pageDim -1 and
        /// currPage 0, so LoadArray(a) has the same effect as LoadArray(a, 1, 0, -1, 0).
        /// </summary>
        public virtual void LoadArray(System.Object array)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadArray", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.LoadArray(array, 1, 0, - 1, 0);
        }
        /// <summary>
        /// All four dimension and page values come from the caller; the array is passed as an
        /// object without any check of its rank.
        /// </summary>
        public virtual void LoadArray(System.Object array, int rowDim, int colDim, int pageDim, int currPage)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("LoadArray", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.LoadArray(array, rowDim, colDim, pageDim, currPage);
        }

        /// <summary>
        /// The message id and both data objects are handed to the control unchanged.
        /// </summary>
        public virtual void PostMessage(int messageID, System.Object data1, System.Object data2)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("PostMessage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.PostMessage(messageID, data1, data2);
        }

        /// <summary>
        /// CancelEdit, AboutBox and ReBind below each forward a call with no arguments.
        /// </summary>
        public virtual void CancelEdit()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CancelEdit", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.CancelEdit();
        }

        public virtual void AboutBox()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
        }

        public virtual void ReBind()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReBind", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ReBind();
        }

        /// <summary>
        /// Returns the control's bookmark for a row position as a plain object, which MoveRelative
        /// accepts as its bookmark type.
        /// </summary>
        public virtual System.Object RowBookmark(int rowPosition)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RowBookmark", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.RowBookmark(rowPosition);
        }

        /// <summary>
        /// RedrawRow, RedrawCol and RedrawCell take positions, not keys, and pass them on
        /// unchanged.
        /// </summary>
        public virtual void RedrawRow(int rowPosition)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedrawRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RedrawRow(rowPosition);
        }

        public virtual void RedrawCol(int colPosition)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedrawCol", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RedrawCol(colPosition);
        }

        /// <summary>
        /// Passes the zero value of sgGridRedrawCode, so Redraw() has the same effect as
        /// Redraw(default(MidaVan.sgGridRedrawCode)).
        /// </summary>
        public virtual void Redraw()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Redraw", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.Redraw(default(MidaVan.sgGridRedrawCode));
        }
        /// <summary>
        /// Forwards the caller's section code; this overload is for any section other than the zero
        /// one.
        /// </summary>
        public virtual void Redraw(MidaVan.sgGridRedrawCode gridSection)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Redraw", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.Redraw(gridSection);
        }

        /// <summary>
        /// Forwards to the control's own Update with no arguments.
        /// </summary>
        public virtual void Update()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Update", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.Update();
        }

        /// <summary>
        /// Like RowBookmark, but looked up by row key instead of row position.
        /// </summary>
        public virtual System.Object KeyBookmark(int rowKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("KeyBookmark", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.KeyBookmark(rowKey);
        }

        public virtual void RedrawCell(int rowPosition, int colPosition)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RedrawCell", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RedrawCell(rowPosition, colPosition);
        }

        /// <summary>
        /// Takes no arguments, so what is deleted is chosen by the control.
        /// </summary>
        public virtual void Delete()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Delete", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.Delete();
        }

        /// <summary>
        /// Passes sgExpandOpen (1), not the default member sgExpandGroups (0).
        /// </summary>
        public virtual void RefreshGroups()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RefreshGroups", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RefreshGroups(MidaVan.sgExpand.sgExpandOpen);
        }
        /// <summary>
        /// Forwards the caller's sgExpand value unchanged, unlike the parameterless overload above.
        /// </summary>
        public virtual void RefreshGroups(MidaVan.sgExpand expand)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RefreshGroups", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.RefreshGroups(expand);
        }

        /// <summary>
        /// Passes -1 as the level count, so ExpandAll() has the same effect as ExpandAll(-1).
        /// </summary>
        public virtual void ExpandAll()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExpandAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ExpandAll(- 1);
        }
        /// <summary>
        /// The short count is passed through unchanged; the -1 of the parameterless overload is one
        /// such value.
        /// </summary>
        public virtual void ExpandAll(short levels)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExpandAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ExpandAll(levels);
        }

        /// <summary>
        /// Uses -1 as the level count, so ExpandRow(k) has the same effect as ExpandRow(k, -1).
        /// </summary>
        public virtual void ExpandRow(int rowKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExpandRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ExpandRow(rowKey, - 1);
        }
        public virtual void ExpandRow(int rowKey, short levels)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ExpandRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.ExpandRow(rowKey, levels);
        }

        /// <summary>
        /// CollapseAll takes no level count, unlike ExpandAll, and CollapseRow below takes only the
        /// row key.
        /// </summary>
        public virtual void CollapseAll()
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CollapseAll", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.CollapseAll();
        }

        public virtual void CollapseRow(int rowKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CollapseRow", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.CollapseRow(rowKey);
        }

        /// <summary>
        /// Uses the zero value of sgCellKind, so get_Cell(k, c) is the same as get_Cell(k, c,
        /// default(MidaVan.sgCellKind)).
        /// </summary>
        public virtual MidaVan.SGCell get_Cell(int rowKey, System.String colKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_Cell", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.get_Cell(rowKey, colKey, default(MidaVan.sgCellKind));
        }
        /// <summary>
        /// Same call with a caller-chosen cell kind; the key pair is forwarded unchanged.
        /// </summary>
        public virtual MidaVan.SGCell get_Cell(int rowKey, System.String colKey, MidaVan.sgCellKind cellKind)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_Cell", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.get_Cell(rowKey, colKey, cellKind);
        }

        /// <summary>
        /// Looks the cell up by row and column positions, not by row key and column key as get_Cell
        /// does.
        /// </summary>
        public virtual MidaVan.SGCell get_CellAt(int rowPosition, int colPosition)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_CellAt", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.get_CellAt(rowPosition, colPosition);
        }

        /// <summary>
        /// The cell at a row and column position, as the program reads it: CellAt(row, col).
        /// </summary>
        public virtual MidaVan.SGCell CellAt(int rowPosition, int colPosition)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CellAt", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // Makes the same interface call as get_CellAt, so either name returns the same cell
            // for the same positions.
            return ocx.get_CellAt(rowPosition, colPosition);
        }

        public virtual System.Drawing.Image get_CellAsPicture(int rowKey, System.String colKey)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_CellAsPicture", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            // The control's picture is passed through GetPictureFromIPicture before returning, so
            // callers receive a System.Drawing.Image.
            return GetPictureFromIPicture(ocx.get_CellAsPicture(rowKey, colKey));
        }

        /// <summary>
        /// Addresses the column by an int index, unlike the string column key of get_Cell; res is
        /// written as given.
        /// </summary>
        public virtual void set_ValueEx(int rowKey, int colIndex, System.Object res)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("set_ValueEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.set_ValueEx(rowKey, colIndex, res);
        }
        /// <summary>
        /// Reads the value stored at the same row key and column index that set_ValueEx writes.
        /// </summary>
        public virtual System.Object get_ValueEx(int rowKey, int colIndex)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_ValueEx", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.get_ValueEx(rowKey, colIndex);
        }

        /// <summary>
        /// Forwards the int column argument and returns the control's answer; get_IsRowVisible
        /// below does the same for rows.
        /// </summary>
        public virtual bool get_IsColVisible(int col)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_IsColVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.get_IsColVisible(col);
        }

        public virtual bool get_IsRowVisible(int row)
        {
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("get_IsRowVisible", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.get_IsRowVisible(row);
        }

        /// <summary>
        /// The data source is kept in axDataSource until the control exists; OnInPlaceActive hands
        /// it over then.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispId(76)]
        public virtual object DataSource
        {
            // Before the control exists the stored value is returned; afterwards the control's own
            // value is read, which can differ from axDataSource if the control changed it.
            get
            {
                if (ocx == null)
                {
                    return axDataSource;
                }
                return ocx.DataSource;
            }
            set
            {
                // The stored copy is updated even when the control exists, so axDataSource always
                // holds the last value assigned through this property.
                axDataSource = value;
                if (ocx != null)
                {
                    ocx.DataSource = value;
                }
            }
        }

        protected override void CreateSink()
        {
            try
            {
                // The multicaster is created first because the cookie needs it as the sink; the
                // cookie connects it to ocx for the DIsgGridEvents interface and is kept so
                // DetachSink can disconnect it. If either step throws, the exception is swallowed
                // and the events are not connected through a stored cookie.
                this.eventMulticaster = new AxSGGridEventMulticaster(this);
                this.cookie = new ConnectionPointCookie(ocx, this.eventMulticaster, typeof(MidaVan.DIsgGridEvents));
            }
            catch (System.Exception)
            {
            }
        }

        protected override void DetachSink()
        {
            try
            {
                // Disconnecting ends delivery to the multicaster; if no cookie was ever stored,
                // the resulting exception is caught and ignored like any other failure here.
                this.cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }

        protected override void AttachInterfaces()
        {
            try
            {
                // GetOcx returns the control as object; if the cast to IsgGrid fails, the catch
                // leaves ocx unchanged, so while it is null every forwarding method keeps throwing
                // InvalidActiveXStateException.
                this.ocx = (MidaVan.IsgGrid)this.GetOcx();
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// The null check skips raising when nobody has subscribed; otherwise the handlers run in
        /// subscription order, and an exception from one stops the rest and reaches the caller. The
        /// RaiseOn methods below follow the same pattern.
        /// </summary>
        internal void RaiseOnBeforeGroupChange(object sender, DIsgGridEvents_BeforeGroupChangeEvent e)
        {
            if (BeforeGroupChange != null)
                BeforeGroupChange(sender, e);
        }

        /// <summary>
        /// sender and e are passed on exactly as the caller supplied them, so handlers see
        /// whichever sender the caller chose.
        /// </summary>
        internal void RaiseOnAfterGroupChange(object sender, DIsgGridEvents_AfterGroupChangeEvent e)
        {
            if (AfterGroupChange != null)
                AfterGroupChange(sender, e);
        }

        internal void RaiseOnPostMessageEvent(object sender, DIsgGridEvents_PostMessageEventEvent e)
        {
            if (PostMessageEvent != null)
                PostMessageEvent(sender, e);
        }

        internal void RaiseOnPrintStart(object sender, DIsgGridEvents_PrintStartEvent e)
        {
            if (PrintStart != null)
                PrintStart(sender, e);
        }

        /// <summary>
        /// Uses plain System.EventArgs, so handlers get no event data beyond the sender;
        /// MouseClickEdit, MouseDblClickEdit and DataSourceChanged below do the same.
        /// </summary>
        internal void RaiseOnPrintEnd(object sender, System.EventArgs e)
        {
            if (PrintEnd != null)
                PrintEnd(sender, e);
        }

        internal void RaiseOnPageStart(object sender, DIsgGridEvents_PageStartEvent e)
        {
            if (PageStart != null)
                PageStart(sender, e);
        }

        internal void RaiseOnPageEnd(object sender, DIsgGridEvents_PageEndEvent e)
        {
            if (PageEnd != null)
                PageEnd(sender, e);
        }

        internal void RaiseOnMouseDownEdit(object sender, DIsgGridEvents_MouseDownEditEvent e)
        {
            if (MouseDownEdit != null)
                MouseDownEdit(sender, e);
        }

        internal void RaiseOnMouseUpEdit(object sender, DIsgGridEvents_MouseUpEditEvent e)
        {
            if (MouseUpEdit != null)
                MouseUpEdit(sender, e);
        }

        internal void RaiseOnMouseClickEdit(object sender, System.EventArgs e)
        {
            if (MouseClickEdit != null)
                MouseClickEdit(sender, e);
        }

        internal void RaiseOnMouseDblClickEdit(object sender, System.EventArgs e)
        {
            if (MouseDblClickEdit != null)
                MouseDblClickEdit(sender, e);
        }

        /// <summary>
        /// Raised separately from RowColChange below, each with its own argument type and its own
        /// handler list.
        /// </summary>
        internal void RaiseOnBeforeRowColChange(object sender, DIsgGridEvents_BeforeRowColChangeEvent e)
        {
            if (BeforeRowColChange != null)
                BeforeRowColChange(sender, e);
        }

        internal void RaiseOnRowColChange(object sender, DIsgGridEvents_RowColChangeEvent e)
        {
            if (RowColChange != null)
                RowColChange(sender, e);
        }

        internal void RaiseOnSelChange(object sender, DIsgGridEvents_SelChangeEvent e)
        {
            if (SelChange != null)
                SelChange(sender, e);
        }

        /// <summary>
        /// Like the other Fetch events below, this only hands e to subscribers; nothing here reads
        /// e afterwards.
        /// </summary>
        internal void RaiseOnFetchScrollTip(object sender, DIsgGridEvents_FetchScrollTipEvent e)
        {
            if (FetchScrollTip != null)
                FetchScrollTip(sender, e);
        }

        internal void RaiseOnFetchCellTip(object sender, DIsgGridEvents_FetchCellTipEvent e)
        {
            if (FetchCellTip != null)
                FetchCellTip(sender, e);
        }

        internal void RaiseOnFetchGroupHeaderStyle(object sender, DIsgGridEvents_FetchGroupHeaderStyleEvent e)
        {
            if (FetchGroupHeaderStyle != null)
                FetchGroupHeaderStyle(sender, e);
        }

        internal void RaiseOnFetchGroupHeaderData(object sender, DIsgGridEvents_FetchGroupHeaderDataEvent e)
        {
            if (FetchGroupHeaderData != null)
                FetchGroupHeaderData(sender, e);
        }

        internal void RaiseOnFetchGroupFooterStyle(object sender, DIsgGridEvents_FetchGroupFooterStyleEvent e)
        {
            if (FetchGroupFooterStyle != null)
                FetchGroupFooterStyle(sender, e);
        }

        internal void RaiseOnFetchGroupFooterText(object sender, DIsgGridEvents_FetchGroupFooterTextEvent e)
        {
            if (FetchGroupFooterText != null)
                FetchGroupFooterText(sender, e);
        }

        internal void RaiseOnAfterGroupExpand(object sender, DIsgGridEvents_AfterGroupExpandEvent e)
        {
            if (AfterGroupExpand != null)
                AfterGroupExpand(sender, e);
        }

        internal void RaiseOnAfterGroupCollapse(object sender, DIsgGridEvents_AfterGroupCollapseEvent e)
        {
            if (AfterGroupCollapse != null)
                AfterGroupCollapse(sender, e);
        }

        /// <summary>
        /// Hands the comparison arguments to subscribers unchanged; with no subscriber, nothing is
        /// called.
        /// </summary>
        internal void RaiseOnCompareCells(object sender, DIsgGridEvents_CompareCellsEvent e)
        {
            if (CompareCells != null)
                CompareCells(sender, e);
        }

        /// <summary>
        /// BeforeClickSort and AfterClickSort are separate events, so a handler on one does not
        /// receive the other.
        /// </summary>
        internal void RaiseOnBeforeClickSort(object sender, DIsgGridEvents_BeforeClickSortEvent e)
        {
            if (BeforeClickSort != null)
                BeforeClickSort(sender, e);
        }

        internal void RaiseOnAfterClickSort(object sender, DIsgGridEvents_AfterClickSortEvent e)
        {
            if (AfterClickSort != null)
                AfterClickSort(sender, e);
        }

        internal void RaiseOnFetchColumnData(object sender, DIsgGridEvents_FetchColumnDataEvent e)
        {
            if (FetchColumnData != null)
                FetchColumnData(sender, e);
        }

        internal void RaiseOnAfterScroll(object sender, DIsgGridEvents_AfterScrollEvent e)
        {
            if (AfterScroll != null)
                AfterScroll(sender, e);
        }

        internal void RaiseOnDataSourceChanged(object sender, System.EventArgs e)
        {
            if (DataSourceChanged != null)
                DataSourceChanged(sender, e);
        }

        internal void RaiseOnValueItemError(object sender, DIsgGridEvents_ValueItemErrorEvent e)
        {
            if (ValueItemError != null)
                ValueItemError(sender, e);
        }

        /// <summary>
        /// The OLE drag events below each forward their own argument type to their own subscribers,
        /// with the same null check.
        /// </summary>
        internal void RaiseOnOLEStartDrag(object sender, DIsgGridEvents_OLEStartDragEvent e)
        {
            if (OLEStartDrag != null)
                OLEStartDrag(sender, e);
        }

        internal void RaiseOnOLEGiveFeedback(object sender, DIsgGridEvents_OLEGiveFeedbackEvent e)
        {
            if (OLEGiveFeedback != null)
                OLEGiveFeedback(sender, e);
        }

        internal void RaiseOnOLESetData(object sender, DIsgGridEvents_OLESetDataEvent e)
        {
            if (OLESetData != null)
                OLESetData(sender, e);
        }

        internal void RaiseOnOLECompleteDrag(object sender, DIsgGridEvents_OLECompleteDragEvent e)
        {
            if (OLECompleteDrag != null)
                OLECompleteDrag(sender, e);
        }

        /// <summary>
        /// The last of the drag events; like the others, it does nothing when no handler is
        /// attached.
        /// </summary>
        internal void RaiseOnOLEDragOver(object sender, DIsgGridEvents_OLEDragOverEvent e)
        {
            if (OLEDragOver != null)
                OLEDragOver(sender, e);
        }
    }
}

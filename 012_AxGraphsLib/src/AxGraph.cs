/*
 * Wraps a COM control, identified by the class id in the attributes and constructor, so Windows
 * Forms code can host it through the AxHostStandIn.AxHost base class and use it through typed .NET
 * members. AttachInterfaces stores the control's GraphsLib._DGraph interface in ocx. CreateSink,
 * which needs ocx, then connects an AxGraphEventMulticaster to the control's _DGraphEvents
 * connection point, and DetachSink drops that connection. Nearly every property and get_/set_
 * method checks ocx, forwards to it, and throws InvalidActiveXStateException while it is null.
 * Indexed values are also exposed as AxGraphIndexedProperty wrappers built from those method
 * pairs, and control events return through internal RaiseOn methods that invoke the handlers
 * subscribed to the public events.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Drawing;
using GraphsLib;

namespace AxGraphsLib
{
	/// <summary>
	/// DefaultProperty names _QuickData, which is also the member given DispId 0 further down.
	/// DefaultEvent makes HotHit the event a designer offers first for this type. The
	/// ClsidAttribute carries the same GUID that the constructor passes to its base, written here
	/// with braces and there without them. If either is edited, change the other too, so the type's
	/// declared class id and the one handed to the base constructor stay equal.
	/// </summary>
	[DefaultProperty("_QuickData")]
	[DesignTimeVisible(true)]
	[DefaultEvent("HotHit")]
	[AxHost.ClsidAttribute("{827e9f50-96a4-11cf-823e-000021570103}")]
	public class AxGraph : AxHostStandIn.AxHost
	{
        /// <summary>
        /// Passes only the bare class id string to the base constructor and sets nothing else.
        /// After construction, ocx is still null and cookie is unassigned until AttachInterfaces
        /// and CreateSink have run.
        /// </summary>
        public AxGraph() : 
                base("827e9f50-96a4-11cf-823e-000021570103")
        {
        }

        /// <summary>
        /// Typed reference to the running control, shared by every forwarding member in the class.
        /// It stays null from construction until AttachInterfaces assigns it, and a failed cast
        /// there leaves it unchanged. While it is null, members throw InvalidActiveXStateException,
        /// except Enabled, which falls back to the base value.
        /// </summary>
        private GraphsLib._DGraph ocx = null;
    
        /// <summary>
        /// Sink object handed to the connection point in CreateSink. It is built with a reference
        /// to this control, which gives it a path to the internal RaiseOn methods at the end of the
        /// class. It stays null until CreateSink runs, and DetachSink does not clear it.
        /// </summary>
        private AxGraphEventMulticaster eventMulticaster = null;
        /// <summary>
        /// Handle for the connection made in CreateSink, and the only thing DetachSink uses to undo
        /// it. It is assigned only when the ConnectionPointCookie constructor returns normally. If
        /// that constructor throws, the field keeps whatever value it held before.
        /// </summary>
        private ConnectionPointCookie cookie;

        #region AxHost Overrides
        
        /// <summary>
        /// Connects the multicaster to the control's _DGraphEvents connection point so that calls
        /// from the control can reach managed handlers. It reads ocx, so it relies on
        /// AttachInterfaces having stored the control first. Any exception from building the
        /// multicaster or the cookie is discarded. When that happens the control still answers
        /// property calls, but no control event arrives at the handlers below.
        /// </summary>
        protected override void CreateSink()
        {
            try 
            {
                // The multicaster is created before the cookie, so even when connecting then
                // fails, this field already refers to a fresh instance.
                this.eventMulticaster = new AxGraphEventMulticaster(this);
                // The third argument selects which outgoing interface of the control to connect
                // to. The multicaster has to implement _DGraphEvents for ConnectionPointCookie to
                // accept it as the sink; otherwise the constructor throws and the catch absorbs
                // the failure.
                this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(GraphsLib._DGraphEvents));
            } 
            catch (System.Exception ) 
            {
            }
        }

        /// <summary>
        /// Undoes CreateSink by disconnecting the stored cookie. Neither the cookie nor the
        /// multicaster field is reset afterwards, so both still refer to the objects from the last
        /// successful CreateSink.
        /// </summary>
        protected override void DetachSink()
        {
            try 
            {
                // If CreateSink never assigned cookie, this call fails on a null reference. The
                // catch below absorbs that just as it absorbs a failure inside Disconnect, so
                // DetachSink itself never lets an exception escape.
                this.cookie.Disconnect();
            } 
            catch (System.Exception ) 
            {
            }
        }

        /// <summary>
        /// Fetches the control object from the base class and stores it in ocx, cast to
        /// GraphsLib._DGraph. This is the only place in the class that assigns ocx.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try 
            {
                // If GetOcx throws or the returned object does not implement _DGraph, the
                // exception is discarded and ocx keeps its previous value, which is null on a
                // first attach. From then on, callers see InvalidActiveXStateException from the
                // forwarding members instead of the original error.
                this.ocx = (GraphsLib._DGraph) this.GetOcx();
            } 
            catch(Exception) 
            {
            }
        }
        #endregion

        /// <summary>
        /// Writes one indexed Tool entry on the control. The index is a 16-bit short and is not
        /// range-checked on this side; which indices exist, and what happens outside them, is
        /// decided by the control. The literal "set_Tool" in the exception should track the method
        /// name if it is ever renamed.
        /// </summary>
        public virtual void set_Tool(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Tool", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Tool(index, param0);
        }

        /// <summary>
        /// Reads back one Tool entry exactly as the control reports it. Like every get_/set_ method
        /// in this class, the ocx test runs on each call rather than once, so a call made before
        /// attach fails every time, not only the first time.
        /// </summary>
        public virtual System.Int16 get_Tool(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Tool", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Tool(index);
        }

        /// <summary>
        /// Forwards one Extra entry as Int16, so a caller holding an int must cast. In an unchecked
        /// context, 40000 arrives as -25536, because 40000 - 65536 = -25536.
        /// </summary>
        public virtual void set_Extra(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Extra", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Extra(index, param0);
        }

        /// <summary>
        /// Returns the control's short for that index. Nothing is cached here, so every call goes
        /// to the control and reflects its current state.
        /// </summary>
        public virtual System.Int16 get_Extra(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Extra", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Extra(index);
        }

        /// <summary>
        /// Returns the control's string for the given index unchanged; no trimming or validation
        /// happens on this side.
        /// </summary>
        public virtual System.String get_FName(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_FName", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_FName(index);
        }

        /// <summary>
        /// Passes the string straight to the control. Any check on its content or length is left to
        /// the control.
        /// </summary>
        public virtual void set_FName(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_FName", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_FName(index, param0);
        }

        /// <summary>
        /// Short value read per index. The FSize indexed property further down captures this method
        /// as its getter delegate.
        /// </summary>
        public virtual System.Int16 get_FSize(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_FSize", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_FSize(index);
        }

        /// <summary>
        /// Also the setter delegate captured by the FSize wrapper, so a write through that wrapper
        /// arrives here and gets the same ocx test.
        /// </summary>
        public virtual void set_FSize(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_FSize", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_FSize(index, param0);
        }

        /// <summary>
        /// Reads the Int16 FStyle entry for one index. The type is a plain short rather than a
        /// GraphsLib enum, so no named constants guide the caller.
        /// </summary>
        public virtual System.Int16 get_FStyle(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_FStyle", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_FStyle(index);
        }

        /// <summary>
        /// Stores one FStyle entry. The short is forwarded unchanged, and any meaning tied to
        /// particular numbers lives in the control.
        /// </summary>
        public virtual void set_FStyle(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_FStyle", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_FStyle(index, param0);
        }

        /// <summary>
        /// Getter delegate behind the Label indexed property. Called directly, it behaves the same
        /// way and returns the control's string for the index.
        /// </summary>
        public virtual System.String get_Label(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Label", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Label(index);
        }

        /// <summary>
        /// Setter delegate behind the Label property. A direct call set_Label(3, "Q1") forwards as
        /// ocx.set_Label(3, "Q1"), with index and text unchanged.
        /// </summary>
        public virtual void set_Label(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Label", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Label(index, param0);
        }

        /// <summary>
        /// Legend text for one index, returned as the control gives it. It also serves as the
        /// getter delegate of the Legend wrapper.
        /// </summary>
        public virtual System.String get_Legend(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Legend", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Legend(index);
        }

        /// <summary>
        /// Forwards a legend string. It also serves as the Legend wrapper's setter, so both access
        /// paths share this single null check.
        /// </summary>
        public virtual void set_Legend(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Legend", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Legend(index, param0);
        }

        /// <summary>
        /// Reads a Single for the index. The OverlayData wrapper below uses this method as its
        /// getter.
        /// </summary>
        public virtual System.Single get_OverlayData(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_OverlayData", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_OverlayData(index);
        }

        /// <summary>
        /// Takes a Single. An int argument converts implicitly but can round: 16777217 becomes
        /// 16777216, because a float keeps only 24 significand bits. A double argument needs an
        /// explicit cast.
        /// </summary>
        public virtual void set_OverlayData(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_OverlayData", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_OverlayData(index, param0);
        }

        /// <summary>
        /// Short read of one Pattern entry. No indexed wrapper exists for Pattern, so callers use
        /// this method form directly.
        /// </summary>
        public virtual System.Int16 get_Pattern(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Pattern", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Pattern(index);
        }

        /// <summary>
        /// Writes one Pattern entry. It is the only member in this class that sets a single Pattern
        /// value by index; the scalar PatternData property is a separate control member.
        /// </summary>
        public virtual void set_Pattern(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Pattern", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Pattern(index, param0);
        }

        /// <summary>
        /// Read-only on this side, because the class has no set_SDKInfo. It returns one Single per
        /// index.
        /// </summary>
        public virtual System.Single get_SDKInfo(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_SDKInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_SDKInfo(index);
        }

        /// <summary>
        /// Short Symbol entry for one index. The scalar SymbolData and SymbolSize properties are
        /// separate control members and are not involved in this call.
        /// </summary>
        public virtual System.Int16 get_Symbol(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Symbol", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Symbol(index);
        }

        /// <summary>
        /// Writes one Symbol entry. Both index and value are Int16, so values above 32767 cannot be
        /// expressed without wrapping.
        /// </summary>
        public virtual void set_Symbol(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Symbol", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Symbol(index, param0);
        }

        /// <summary>
        /// Returns a Single for one index. No wrapper property exists for XPos, so this method is
        /// how managed code reads it.
        /// </summary>
        public virtual System.Single get_XPos(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_XPos", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_XPos(index);
        }

        /// <summary>
        /// Forwards a float. A double must be cast first; for example, (float)0.1 is stored as the
        /// nearest float, about 0.1000000015.
        /// </summary>
        public virtual void set_XPos(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_XPos", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_XPos(index, param0);
        }

        /// <summary>
        /// Returns the control's YLabel string for one index, with no post-processing.
        /// </summary>
        public virtual System.String get_YLabel(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_YLabel", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_YLabel(index);
        }

        /// <summary>
        /// Sends one YLabel string to the control. The index is not validated against any count
        /// held on this side.
        /// </summary>
        public virtual void set_YLabel(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_YLabel", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_YLabel(index, param0);
        }

        /// <summary>
        /// Returns the ZLabel string for the index, exactly as the control supplies it.
        /// </summary>
        public virtual System.String get_ZLabel(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_ZLabel", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_ZLabel(index);
        }

        /// <summary>
        /// Forwards one ZLabel string. Like the YLabel pair, it has no indexed wrapper, so the
        /// method form is the only public access.
        /// </summary>
        public virtual void set_ZLabel(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_ZLabel", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_ZLabel(index, param0);
        }

        /// <summary>
        /// Reads one Single ZPos value. Precision is float, about seven significant digits.
        /// </summary>
        public virtual System.Single get_ZPos(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_ZPos", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_ZPos(index);
        }

        /// <summary>
        /// Writes one ZPos value. The same float rounding applies as for XPos: a double argument
        /// needs a cast and may lose digits.
        /// </summary>
        public virtual void set_ZPos(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_ZPos", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_ZPos(index, param0);
        }

        /// <summary>
        /// The only indexed pair in this class whose value is a 32-bit int instead of a short,
        /// float or string. Values beyond 32767 therefore pass without any cast or wrap.
        /// </summary>
        public virtual System.Int32 get_PrintInfo(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_PrintInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_PrintInfo(index);
        }

        /// <summary>
        /// Also the setter captured by the PrintInfo wrapper, which is typed
        /// AxGraphIndexedProperty&lt;Int32&gt; to match this signature.
        /// </summary>
        public virtual void set_PrintInfo(short index, System.Int32 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_PrintInfo", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_PrintInfo(index, param0);
        }

        /// <summary>
        /// Returns the DataField string for one index unchanged.
        /// </summary>
        public virtual System.String get_DataField(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_DataField", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_DataField(index);
        }

        /// <summary>
        /// Forwards one DataField string. The scalar DataFields property further down is a distinct
        /// control member, and this call does not touch it.
        /// </summary>
        public virtual void set_DataField(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_DataField", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_DataField(index, param0);
        }

        /// <summary>
        /// Reads one MapRefString entry. MapRefStrings further down is a separate, object-typed
        /// member.
        /// </summary>
        public virtual System.String get_MapRefString(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_MapRefString", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_MapRefString(index);
        }

        /// <summary>
        /// Writes one MapRefString entry; the string is passed through as given.
        /// </summary>
        public virtual void set_MapRefString(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_MapRefString", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_MapRefString(index, param0);
        }

        /// <summary>
        /// Short OverlayExtra entry for one index, returned unchanged.
        /// </summary>
        public virtual System.Int16 get_OverlayExtra(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_OverlayExtra", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_OverlayExtra(index);
        }

        /// <summary>
        /// Stores one OverlayExtra entry as Int16. An int argument must be cast, and an
        /// out-of-range value wraps as described for set_Extra.
        /// </summary>
        public virtual void set_OverlayExtra(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_OverlayExtra", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_OverlayExtra(index, param0);
        }

        /// <summary>
        /// Returns a Single OverlayXPos value for the index.
        /// </summary>
        public virtual System.Single get_OverlayXPos(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_OverlayXPos", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_OverlayXPos(index);
        }

        /// <summary>
        /// Writes one OverlayXPos float. No clamping or ordering check is made against neighbouring
        /// indices.
        /// </summary>
        public virtual void set_OverlayXPos(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_OverlayXPos", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_OverlayXPos(index, param0);
        }

        /// <summary>
        /// Reads one TrendSet entry as a short. The scalar TrendSets property is a different
        /// control member.
        /// </summary>
        public virtual System.Int16 get_TrendSet(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_TrendSet", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_TrendSet(index);
        }

        /// <summary>
        /// Writes one TrendSet entry, forwarding index and value unchanged.
        /// </summary>
        public virtual void set_TrendSet(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_TrendSet", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_TrendSet(index, param0);
        }

        /// <summary>
        /// Returns the XPosField string for one index.
        /// </summary>
        public virtual System.String get_XPosField(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_XPosField", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_XPosField(index);
        }

        /// <summary>
        /// Forwards one XPosField string. The scalar XPosFields is a separate member.
        /// </summary>
        public virtual void set_XPosField(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_XPosField", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_XPosField(index, param0);
        }

        /// <summary>
        /// Reads one OverlayTrendSet short. OverlayTrendSets further down is distinct.
        /// </summary>
        public virtual System.Int16 get_OverlayTrendSet(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_OverlayTrendSet", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_OverlayTrendSet(index);
        }

        /// <summary>
        /// Writes one OverlayTrendSet entry as Int16.
        /// </summary>
        public virtual void set_OverlayTrendSet(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_OverlayTrendSet", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_OverlayTrendSet(index, param0);
        }

        /// <summary>
        /// Reads one EnhFontBehavior entry. The scalar EnhancedFontBehavior (DispId 201) is a
        /// different member and is not read here.
        /// </summary>
        public virtual System.Int16 get_EnhFontBehavior(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_EnhFontBehavior", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_EnhFontBehavior(index);
        }

        /// <summary>
        /// Writes one EnhFontBehavior short for the index, unchanged.
        /// </summary>
        public virtual void set_EnhFontBehavior(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_EnhFontBehavior", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_EnhFontBehavior(index, param0);
        }

        /// <summary>
        /// Reads one FSizeEx entry. This is separate from the FSize pair above, and neither pair
        /// updates the other on this side.
        /// </summary>
        public virtual System.Int16 get_FSizeEx(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_FSizeEx", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_FSizeEx(index);
        }

        /// <summary>
        /// Writes one FSizeEx value. Whether this affects FSize for the same index is up to the
        /// control.
        /// </summary>
        public virtual void set_FSizeEx(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_FSizeEx", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_FSizeEx(index, param0);
        }

        /// <summary>
        /// Color entries are plain Int16 values here, not System.Drawing.Color, and no conversion
        /// between the two is performed.
        /// </summary>
        public virtual System.Int16 get_Color(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Color", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Color(index);
        }

        /// <summary>
        /// Writes one Color short. A caller holding a System.Drawing.Color has to produce the short
        /// form itself.
        /// </summary>
        public virtual void set_Color(short index, System.Int16 param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Color", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Color(index, param0);
        }

        /// <summary>
        /// Getter delegate for the Data wrapper. It returns the control's Single for the index.
        /// </summary>
        public virtual System.Single get_Data(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_Data", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Data(index);
        }

        /// <summary>
        /// Setter delegate for the Data wrapper. An int argument converts implicitly and may round
        /// above 16777216; a double needs an explicit cast.
        /// </summary>
        public virtual void set_Data(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_Data", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_Data(index, param0);
        }

        /// <summary>
        /// Returns one DataLabel string. The object-typed DataLabelText is a separate member.
        /// </summary>
        public virtual System.String get_DataLabel(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_DataLabel", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_DataLabel(index);
        }

        /// <summary>
        /// Forwards one DataLabel string unchanged.
        /// </summary>
        public virtual void set_DataLabel(short index, System.String param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_DataLabel", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_DataLabel(index, param0);
        }

        /// <summary>
        /// Reads one EBarDataMinus Single for the index.
        /// </summary>
        public virtual System.Single get_EBarDataMinus(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_EBarDataMinus", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_EBarDataMinus(index);
        }

        /// <summary>
        /// Writes one EBarDataMinus value. Nothing here relates it to the matching EBarDataPlus
        /// entry.
        /// </summary>
        public virtual void set_EBarDataMinus(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_EBarDataMinus", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_EBarDataMinus(index, param0);
        }

        /// <summary>
        /// Reads one EBarDataPlus Single.
        /// </summary>
        public virtual System.Single get_EBarDataPlus(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_EBarDataPlus", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_EBarDataPlus(index);
        }

        /// <summary>
        /// Writes one EBarDataPlus value. The plus and minus entries are independent calls, with no
        /// ordering or sign check here.
        /// </summary>
        public virtual void set_EBarDataPlus(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_EBarDataPlus", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_EBarDataPlus(index, param0);
        }

        /// <summary>
        /// Reads one EBarXPosMinus Single for the index.
        /// </summary>
        public virtual System.Single get_EBarXPosMinus(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_EBarXPosMinus", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_EBarXPosMinus(index);
        }

        /// <summary>
        /// Writes one EBarXPosMinus value.
        /// </summary>
        public virtual void set_EBarXPosMinus(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_EBarXPosMinus", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_EBarXPosMinus(index, param0);
        }

        /// <summary>
        /// Reads one EBarXPosPlus Single.
        /// </summary>
        public virtual System.Single get_EBarXPosPlus(short index)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("get_EBarXPosPlus", AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_EBarXPosPlus(index);
        }

        /// <summary>
        /// Writes one EBarXPosPlus value. Like the other EBar pairs, it has no indexed wrapper, so
        /// these methods are the access path.
        /// </summary>
        public virtual void set_EBarXPosPlus(short index, System.Single param0)
        {
            if( ocx == null )
                throw new AxHost.InvalidActiveXStateException("set_EBarXPosPlus", AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.set_EBarXPosPlus(index, param0);
        }

        /// <summary>
        /// The indexed properties a Visual Basic caller writes as Graph1.Label(i) = x: each returns
        /// an AxGraphIndexedProperty whose default member goes to the get_/set_ pair above.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxGraphIndexedProperty<System.Int32> PrintInfo
        {
            // Each read of the property builds a new wrapper holding delegates to get_PrintInfo
            // and set_PrintInfo. Creating it never touches ocx, so the null check happens only
            // when an element is actually read or written through it.
            get { return new AxGraphIndexedProperty<System.Int32>(get_PrintInfo, set_PrintInfo); }
        }

        /// <summary>
        /// Browsable(false) keeps the wrapper off the property grid, and the Hidden setting keeps
        /// designer code from trying to persist it.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxGraphIndexedProperty<System.String> Legend
        {
            // A new wrapper is built on every access, so two reads of Legend return different
            // wrapper objects that both route to the same method pair.
            get { return new AxGraphIndexedProperty<System.String>(get_Legend, set_Legend); }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxGraphIndexedProperty<System.String> Label
        {
            // Bound to get_Label and set_Label. A wrapper kept from an earlier access still
            // forwards through the current ocx, because those methods read the field at call time.
            get { return new AxGraphIndexedProperty<System.String>(get_Label, set_Label); }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxGraphIndexedProperty<System.Int16> FSize
        {
            // Typed Int16 to match get_FSize and set_FSize; the generic argument must equal the
            // methods' value type or the delegate conversion will not compile.
            get { return new AxGraphIndexedProperty<System.Int16>(get_FSize, set_FSize); }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxGraphIndexedProperty<System.Single> Data
        {
            // Wraps the Data pair as Single values. Element reads and writes go through get_Data
            // and set_Data and their ocx check.
            get { return new AxGraphIndexedProperty<System.Single>(get_Data, set_Data); }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxGraphIndexedProperty<System.Single> OverlayData
        {
            // Same construction for OverlayData. These six wrappers cover only the pairs named;
            // every other indexed value is reached through its get_/set_ methods.
            get { return new AxGraphIndexedProperty<System.Single>(get_OverlayData, set_OverlayData); }
        }
    
    #region "_DGraph"
        
        /// <summary>
        /// DispId -514 is the standard dispatch id for the stock Enabled property. This override
        /// departs from the pattern below: reading never throws, and writing updates the base even
        /// when ocx is absent.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(-514)]
        [Browsable(true)]
        public override bool Enabled
        {
            // Uses the control's value only when ocx exists and PropsValid() returns true.
            // Otherwise the base class's own Enabled answers, so a read during setup still returns
            // a value.
            get
            {
                if(ocx != null && PropsValid() )
                   return ocx.Enabled;
                return base.Enabled;
            }
            set
            {
                // The base is updated first, so its state changes even when ocx is null or the
                // following COM call throws.
                base.Enabled = value;
                // Without ocx the setter skips the forward instead of throwing, and the value is
                // held only by the base.
                if (ocx != null)
                {
                   ocx.Enabled = value;
                }
            }
        }
        
        /// <summary>
        /// DispId -515 is the stock dispatch id for a window handle property. It is exposed as
        /// Int32, with ComAliasName naming that type, and Browsable(false) keeps it off the
        /// property grid.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [DispId(-515)]
        [ComAliasName("System.Int32")]
        public virtual System.Int32 hWnd
        {
            get
            {
                // Throws with PropertyGet when ocx is missing, so the error names a read.
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("hWnd", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.hWnd;
            }

            set
            {
               // The setter forwards too; whether the control accepts a written value is up to the
               // control.
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("hWnd", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.hWnd = value;
            }
        }
        
        /// <summary>
        /// DispId -504 is the stock BorderStyle id. The value is a plain Int16 rather than an enum,
        /// and with no Browsable(false) the property remains visible in the property grid.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(-504)]
        public virtual System.Int16 BorderStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BorderStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("BorderStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.BorderStyle = value;
            }
        }
        
        /// <summary>
        /// The scalar properties from here on share one pattern. Each is hidden from designer
        /// serialization, checks ocx, and forwards straight to the control. The enum
        /// properties use the control's own constant types, so a value outside those enums still
        /// reaches the control unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        public virtual GraphsLib.AutoIncConstants AutoInc
        {
            // The getter throws with PropertyGet and the setter with PropertySet, so the exception
            // shows which direction failed. The same split holds in each property that follows.
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("AutoInc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AutoInc;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("AutoInc", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.AutoInc = value;
            }
        }
        
        /// <summary>
        /// String property with DispId 3. The literal "Backdrop" in both exceptions should follow
        /// any rename of the property.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual System.String Backdrop
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("Backdrop", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Backdrop;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("Backdrop", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.Backdrop = value;
            }
        }
        
        /// <summary>
        /// Enum-typed with GraphsLib.BackdropStyleConstants. The getter returns whatever constant
        /// the control currently reports.
        /// </summary>
        [DispId(4)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual GraphsLib.BackdropStyleConstants BackdropStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("BackdropStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BackdropStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("BackdropStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.BackdropStyle = value;
            }
        }
        
        /// <summary>
        /// Int16 value. Assigning an int needs a cast, and a value outside -32768..32767 wraps in
        /// an unchecked context.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual System.Int16 Background
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("Background", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Background;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("Background", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.Background = value;
            }
        }
        
        /// <summary>
        /// Enum-typed BackgroundStyle, DispId 6. The value passes through without translation.
        /// </summary>
        [DispId(6)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual GraphsLib.BackgroundStyleConstants BackgroundStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("BackgroundStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BackgroundStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("BackgroundStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.BackgroundStyle = value;
            }
        }
        
        /// <summary>
        /// BackgroundUse uses its own constants type, separate from BackgroundStyle. The two are
        /// distinct control properties with no linkage on this side.
        /// </summary>
        [DispId(7)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual GraphsLib.BackgroundUseConstants BackgroundUse
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("BackgroundUse", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BackgroundUse;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("BackgroundUse", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.BackgroundUse = value;
            }
        }
        
        /// <summary>
        /// String, DispId 8. An empty or long title goes to the control as given.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(8)]
        public virtual System.String BottomTitle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("BottomTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BottomTitle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("BottomTitle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.BottomTitle = value;
            }
        }
        
        /// <summary>
        /// Int16, not System.Drawing.Color. No colour conversion happens in this wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(9)]
        public virtual System.Int16 CageEdgeColor
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CageEdgeColor", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CageEdgeColor;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CageEdgeColor", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CageEdgeColor = value;
            }
        }
        
        /// <summary>
        /// Enum-typed CageFlip, DispId 10, forwarded unchanged in both directions.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(10)]
        public virtual GraphsLib.CageFlipConstants CageFlip
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CageFlip", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CageFlip;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CageFlip", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CageFlip = value;
            }
        }
        
        /// <summary>
        /// CageStyle uses GraphsLib.CageStyleConstants, and the getter returns the control's
        /// current constant.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(11)]
        public virtual GraphsLib.CageStyleConstants CageStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CageStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CageStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CageStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CageStyle = value;
            }
        }
        
        /// <summary>
        /// Int16 like CageEdgeColor. The two are independent control properties.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(12)]
        public virtual System.Int16 CageWallColor
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CageWallColor", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CageWallColor;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CageWallColor", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CageWallColor = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 13. The wrapper neither inspects nor converts the value; whatever
        /// the caller assigns is handed to the control's setter.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(13)]
        public virtual System.Object ColorData
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("ColorData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ColorData;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("ColorData", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.ColorData = value;
            }
        }
        
        /// <summary>
        /// String read and written through the control. Nothing here enforces a format.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(14)]
        public virtual System.String CtlVersion
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CtlVersion", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CtlVersion;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CtlVersion", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CtlVersion = value;
            }
        }
        
        /// <summary>
        /// Int16, DispId 15. The wrapper applies no range check of its own.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(15)]
        public virtual System.Int16 CurveOrder
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CurveOrder", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CurveOrder;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CurveOrder", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CurveOrder = value;
            }
        }
        
        /// <summary>
        /// DesignerSerializationVisibilityAttribute is the same attribute as
        /// DesignerSerializationVisibility, written with its full class name; both forms behave
        /// identically.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(16)]
        public virtual System.Int16 CurveSteps
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CurveSteps", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CurveSteps;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CurveSteps", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CurveSteps = value;
            }
        }
        
        /// <summary>
        /// Enum-typed CurveType, DispId 17. Related CurveOrder and CurveSteps are separate members
        /// set by separate calls.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(17)]
        public virtual GraphsLib.CurveTypeConstants CurveType
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("CurveType", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CurveType;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("CurveType", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.CurveType = value;
            }
        }
        
        /// <summary>
        /// DataLabels takes GraphsLib.DataLabelsConstants. The object-typed DataLabelText is a
        /// different member.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(18)]
        public virtual GraphsLib.DataLabelsConstants DataLabels
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("DataLabels", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DataLabels;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("DataLabels", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.DataLabels = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 19. Whatever object the caller supplies goes straight to the
        /// control's setter.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(19)]
        public virtual System.Object DataLabelText
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("DataLabelText", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DataLabelText;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("DataLabelText", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.DataLabelText = value;
            }
        }
        
        /// <summary>
        /// Enum-typed DataReset, forwarded without any side effects on this wrapper's state.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(20)]
        public virtual GraphsLib.DataResetConstants DataReset
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("DataReset", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DataReset;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("DataReset", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.DataReset = value;
            }
        }
        
        /// <summary>
        /// DrawMode uses GraphsLib.DrawModeConstants, which is not related to any Windows Forms
        /// drawing mode type.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(21)]
        public virtual GraphsLib.DrawModeConstants DrawMode
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("DrawMode", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DrawMode;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("DrawMode", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.DrawMode = value;
            }
        }
        
        /// <summary>
        /// DrawStyle, DispId 22. The getter reports the control's current constant.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(22)]
        public virtual GraphsLib.DrawStyleConstants DrawStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("DrawStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DrawStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("DrawStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.DrawStyle = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 23. Together with EBarGraphDataPlus it is a pair of independent
        /// members; setting one does not touch the other here.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(23)]
        public virtual System.Object EBarGraphDataMinus
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarGraphDataMinus", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarGraphDataMinus;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarGraphDataMinus", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarGraphDataMinus = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 24. The value is passed through without inspection.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(24)]
        public virtual System.Object EBarGraphDataPlus
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarGraphDataPlus", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarGraphDataPlus;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarGraphDataPlus", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarGraphDataPlus = value;
            }
        }
        
        /// <summary>
        /// Enum-typed EBarSource written with the long attribute name; behaviour is the same as the
        /// other members.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(25)]
        public virtual GraphsLib.EBarSourceConstants EBarSource
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarSource", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarSource;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarSource", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarSource = value;
            }
        }
        
        /// <summary>
        /// EBarStyle uses GraphsLib.EBarStyleConstants, DispId 26.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(26)]
        public virtual GraphsLib.EBarStyleConstants EBarStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarStyle = value;
            }
        }
        
        /// <summary>
        /// EBarUse, DispId 27, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(27)]
        public virtual GraphsLib.EBarUseConstants EBarUse
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarUse", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarUse;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarUse", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarUse = value;
            }
        }
        
        /// <summary>
        /// Single, DispId 28. A double assignment needs an explicit cast, which keeps about seven
        /// significant digits.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(28)]
        public virtual System.Single EBarValue
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarValue", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarValue;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarValue", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarValue = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 29, forwarded without inspection.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(29)]
        public virtual System.Object EBarXPosDataMinus
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarXPosDataMinus", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarXPosDataMinus;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarXPosDataMinus", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarXPosDataMinus = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 30. It is the companion of EBarXPosDataMinus, with no coupling
        /// between the two on this side.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(30)]
        public virtual System.Object EBarXPosDataPlus
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("EBarXPosDataPlus", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EBarXPosDataPlus;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("EBarXPosDataPlus", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.EBarXPosDataPlus = value;
            }
        }
        
        /// <summary>
        /// Int16, DispId 31. A value outside the short range cannot be assigned without a cast.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(31)]
        public virtual System.Int16 Elevation
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("Elevation", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Elevation;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("Elevation", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.Elevation = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 32. This differs from the per-index get_Extra/set_Extra methods,
        /// which move one short at a time.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(32)]
        public virtual System.Object ExtraData
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("ExtraData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ExtraData;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("ExtraData", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.ExtraData = value;
            }
        }
        
        /// <summary>
        /// Int16, DispId 33. It is a plain number, not a System.Drawing.FontFamily, and no
        /// conversion is made.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(33)]
        public virtual System.Int16 FontFamily
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("FontFamily", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FontFamily;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("FontFamily", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.FontFamily = value;
            }
        }
        
        /// <summary>
        /// String font name forwarded to the control. Nothing here checks that such a font is
        /// installed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(34)]
        public virtual System.String FontName
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("FontName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FontName;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("FontName", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.FontName = value;
            }
        }
        
        /// <summary>
        /// Int16 size. The FontSizeEx member (DispId 202) is separate, and setting one here does
        /// not set the other.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(35)]
        public virtual System.Int16 FontSize
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("FontSize", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FontSize;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("FontSize", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.FontSize = value;
            }
        }
        
        /// <summary>
        /// GraphsLib.FontStyleConstants, not System.Drawing.FontStyle. The two enum types are
        /// unrelated.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(36)]
        public virtual GraphsLib.FontStyleConstants FontStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("FontStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FontStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("FontStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.FontStyle = value;
            }
        }
        
        /// <summary>
        /// FontUse, DispId 37, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(37)]
        public virtual GraphsLib.FontUseConstants FontUse
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("FontUse", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FontUse;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("FontUse", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.FontUse = value;
            }
        }
        
        /// <summary>
        /// Int16 value, not System.Drawing.Color, and not tied to the base control's ForeColor.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(38)]
        public virtual System.Int16 Foreground
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("Foreground", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Foreground;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("Foreground", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.Foreground = value;
            }
        }
        
        /// <summary>
        /// ForegroundUse, DispId 39, using its own constants type.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(39)]
        public virtual GraphsLib.ForegroundUseConstants ForegroundUse
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("ForegroundUse", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ForegroundUse;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("ForegroundUse", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.ForegroundUse = value;
            }
        }
        
        /// <summary>
        /// String, DispId 40. It is distinct from GraphTitle and from the base control's Text.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(40)]
        public virtual System.String GraphCaption
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GraphCaption", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphCaption;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GraphCaption", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GraphCaption = value;
            }
        }
        
        /// <summary>
        /// Object-typed, DispId 41. This is the whole-value counterpart of the per-index
        /// get_Data/set_Data methods, but nothing here keeps the two in step.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(41)]
        public virtual System.Object GraphData
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GraphData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphData;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GraphData", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GraphData = value;
            }
        }
        
        /// <summary>
        /// Int16 GraphStyle, DispId 42, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(42)]
        public virtual System.Int16 GraphStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GraphStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GraphStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GraphStyle = value;
            }
        }
        
        /// <summary>
        /// String, DispId 43, passed through without trimming.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(43)]
        public virtual System.String GraphTitle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GraphTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphTitle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GraphTitle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GraphTitle = value;
            }
        }
        
        /// <summary>
        /// GraphType uses GraphsLib.GraphTypeConstants, DispId 44.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(44)]
        public virtual GraphsLib.GraphTypeConstants GraphType
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GraphType", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphType;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GraphType", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GraphType = value;
            }
        }
        
        /// <summary>
        /// GridLineStyle, DispId 45, enum forwarded as given.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(45)]
        public virtual GraphsLib.GridLineStyleConstants GridLineStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GridLineStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GridLineStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GridLineStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GridLineStyle = value;
            }
        }
        
        /// <summary>
        /// GridStyle uses a separate constants type from GridLineStyle. They are independent
        /// control members.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(46)]
        public virtual GraphsLib.GridStyleConstants GridStyle
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("GridStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GridStyle;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("GridStyle", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.GridStyle = value;
            }
        }
        
        /// <summary>
        /// String path, DispId 47. Nothing here checks that the file exists.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(47)]
        public virtual System.String HelpFile
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("HelpFile", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HelpFile;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("HelpFile", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.HelpFile = value;
            }
        }
        
        /// <summary>
        /// Enum-typed Hot, DispId 48, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(48)]
        public virtual GraphsLib.HotConstants Hot
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("Hot", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Hot;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("Hot", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.Hot = value;
            }
        }
        
        /// <summary>
        /// Int16, DispId 49. The wrapper does not check its range.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(49)]
        public virtual System.Int16 HotButton
        {
            get
            {
                if (ocx == null )
                    throw new AxHost.InvalidActiveXStateException("HotButton", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HotButton;
            }

            set
            {
               if (ocx == null )
                        throw new AxHost.InvalidActiveXStateException("HotButton", AxHost.ActiveXInvokeKind.PropertySet);
               ocx.HotButton = value;
            }
        }
        
        /// <summary>
        /// Int32 with ComAliasName and Browsable(false), like hWnd, but a separate member with
        /// DispId 50.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispId(50)]
        [ComAliasName("System.Int32")]
        public virtual System.Int32 HWin
        {
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("HWin", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.HWin;
			}
			set
			{
				if (ocx == null)
					throw new AxHost.InvalidActiveXStateException("HWin", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.HWin = value;
			}
		}
		
		/// <summary>
		/// String path, DispId 51, forwarded as given. No file access happens in this wrapper.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(51)]
		public virtual System.String ImageFile
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ImageFile", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ImageFile;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ImageFile", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ImageFile = value;
			}
		}
		
		/// <summary>
		/// IndexStyle, DispId 52, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(52)]
		public virtual GraphsLib.IndexStyleConstants IndexStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("IndexStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.IndexStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("IndexStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.IndexStyle = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 53. Zero or negative values are not rejected on this side.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(53)]
		public virtual System.Int16 LabelEvery
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LabelEvery", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LabelEvery;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LabelEvery", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LabelEvery = value;
			}
		}
		
		/// <summary>
		/// Labels takes GraphsLib.LabelsConstants. It is unrelated to the Label indexed wrapper
		/// above.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(54)]
		public virtual GraphsLib.LabelsConstants Labels
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Labels", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Labels;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Labels", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Labels = value;
			}
		}
		
		/// <summary>
		/// LabelStyle, DispId 55, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(55)]
		public virtual GraphsLib.LabelStyleConstants LabelStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LabelStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LabelStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LabelStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LabelStyle = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 56. It is separate from the per-index get_Label/set_Label methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(56)]
		public virtual System.Object LabelText
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LabelText", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LabelText;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LabelText", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LabelText = value;
			}
		}
		
		/// <summary>
		/// String, DispId 57, forwarded as given.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(57)]
		public virtual System.String LeftTitle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LeftTitle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LeftTitle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LeftTitle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LeftTitle = value;
			}
		}
		
		/// <summary>
		/// LeftTitleStyle, DispId 58, enum-typed.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(58)]
		public virtual GraphsLib.LeftTitleStyleConstants LeftTitleStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LeftTitleStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LeftTitleStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LeftTitleStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LeftTitleStyle = value;
			}
		}
		
		/// <summary>
		/// LegendPos uses GraphsLib.LegendPosConstants. It is forwarded as given and never checked
		/// against LegendSize.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(59)]
		public virtual GraphsLib.LegendPosConstants LegendPos
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendPos", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LegendPos;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendPos", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LegendPos = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 60. No bounds are enforced here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(60)]
		public virtual System.Int16 LegendSize
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendSize", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LegendSize;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendSize", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LegendSize = value;
			}
		}

		/// <summary>
		/// LegendStyle, DispId 61, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(61)]
		public virtual GraphsLib.LegendStyleConstants LegendStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LegendStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LegendStyle = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 62. It is the whole-value form beside the Legend indexed wrapper,
		/// with no synchronisation between them here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(62)]
		public virtual System.Object LegendText
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendText", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LegendText;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LegendText", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LegendText = value;
			}
		}
		
		/// <summary>
		/// LineStats, DispId 63, enum forwarded as given.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(63)]
		public virtual GraphsLib.LineStatsConstants LineStats
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("LineStats", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.LineStats;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("LineStats", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.LineStats = value;
			}
		}
		
		/// <summary>
		/// GraphsLib.MousePointerConstants, unrelated to the base control's Cursor property.
		/// Setting one does not change the other here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(64)]
		public virtual GraphsLib.MousePointerConstants MousePointer
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("MousePointer", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.MousePointer;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("MousePointer", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.MousePointer = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 65, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(65)]
		public virtual System.Int16 NMView
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("NMView", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.NMView;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("NMView", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.NMView = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 66. The per-index methods do not read it, so the wrapper never checks
		/// indices against it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(66)]
		public virtual System.Int16 NumPoints
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("NumPoints", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.NumPoints;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("NumPoints", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.NumPoints = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 67. As with NumPoints, no index validation on this side depends on it.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(67)]
		public virtual System.Int16 NumSets
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("NumSets", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.NumSets;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("NumSets", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.NumSets = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 68, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(68)]
		public virtual System.Int16 NView
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("NView", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.NView;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("NView", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.NView = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 69, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(69)]
		public virtual System.Int16 NWin
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("NWin", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.NWin;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("NWin", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.NWin = value;
			}
		}
		
		/// <summary>
		/// Int16 value, not System.Drawing.Color.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(70)]
		public virtual System.Int16 OverlayColor
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayColor", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayColor;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayColor", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayColor = value;
			}
		}
		
		/// <summary>
		/// OverlayGraph, DispId 71, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(71)]
		public virtual GraphsLib.OverlayGraphConstants OverlayGraph
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraph", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayGraph;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraph", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayGraph = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 72. It is the whole-value form beside the OverlayData wrapper, and
		/// the two are not kept in step here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(72)]
		public virtual System.Object OverlayGraphData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraphData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayGraphData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraphData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayGraphData = value;
			}
		}
		
		/// <summary>
		/// OverlayGraphStyle, DispId 73.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(73)]
		public virtual GraphsLib.OverlayGraphStyleConstants OverlayGraphStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraphStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayGraphStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraphStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayGraphStyle = value;
			}
		}
		
		/// <summary>
		/// OverlayGraphType uses its own constants type, separate from GraphType.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(74)]
		public virtual GraphsLib.OverlayGraphTypeConstants OverlayGraphType
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraphType", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayGraphType;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayGraphType", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayGraphType = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 75. It is separate from the per-index Pattern methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(75)]
		public virtual System.Int16 OverlayPattern
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayPattern", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayPattern;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayPattern", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayPattern = value;
			}
		}
		
		/// <summary>
		/// OverlayPatternedLines, DispId 76, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(76)]
		public virtual GraphsLib.OverlayPatternedLinesConstants OverlayPatternedLines
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayPatternedLines", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayPatternedLines;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayPatternedLines", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayPatternedLines = value;
			}
		}
		
		/// <summary>
		/// OverlaySymbol uses an enum type, whereas the per-index Symbol methods use shorts.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(77)]
		public virtual GraphsLib.OverlaySymbolConstants OverlaySymbol
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlaySymbol", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlaySymbol;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlaySymbol", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlaySymbol = value;
			}
		}
		
		/// <summary>
		/// OverlayThickLines, DispId 78, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(78)]
		public virtual GraphsLib.OverlayThickLinesConstants OverlayThickLines
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayThickLines", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.OverlayThickLines;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("OverlayThickLines", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.OverlayThickLines = value;
			}
		}
		
		/// <summary>
		/// Palette, DispId 79, forwarded as given.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(79)]
		public virtual GraphsLib.PaletteConstants Palette
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Palette", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Palette;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Palette", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Palette = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 80, passed through without inspection.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(80)]
		public virtual System.Object PatternData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("PatternData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PatternData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PatternData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PatternData = value;
			}
		}
		
		/// <summary>
		/// PatternedLines, DispId 81, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(81)]
		public virtual GraphsLib.PatternedLinesConstants PatternedLines
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("PatternedLines", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PatternedLines;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PatternedLines", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PatternedLines = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 82. The wrapper imposes no range.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(82)]
		public virtual System.Int16 Perspective
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Perspective", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Perspective;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Perspective", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Perspective = value;
			}
		}
		
		/// <summary>
		/// ComAliasName records that the control deals in stdole.IPictureDisp while managed callers
		/// see System.Drawing.Image. The getter and setter convert between the two through base
		/// class helpers.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[ComAliasName("stdole.IPictureDisp")]
		[DispId(83)]
		public virtual System.Drawing.Image Picture
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Picture", AxHost.ActiveXInvokeKind.PropertyGet);
				// Conversion runs on every read; this class caches no Image.
				return GetPictureFromIPicture(ocx.Picture);
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Picture", AxHost.ActiveXInvokeKind.PropertySet);
				// The helper's result is cast to stdole.IPictureDisp. If it returns a non-null
				// object that does not implement that interface, the cast throws
				// InvalidCastException before the control is touched.
				ocx.Picture = (stdole.IPictureDisp)GetIPictureFromPicture(value);
			}
		}
		
		/// <summary>
		/// PrintStyle, DispId 84, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(84)]
		public virtual GraphsLib.PrintStyleConstants PrintStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("PrintStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PrintStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PrintStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PrintStyle = value;
			}
		}
		
		/// <summary>
		/// String, DispId 85, forwarded as given.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(85)]
		public virtual System.String PropertyCaption
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("PropertyCaption", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PropertyCaption;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PropertyCaption", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PropertyCaption = value;
			}
		}
		
		/// <summary>
		/// PropertyPages, DispId 86, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(86)]
		public virtual GraphsLib.PropertyPagesConstants PropertyPages
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("PropertyPages", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.PropertyPages;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("PropertyPages", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.PropertyPages = value;
			}
		}
		
		/// <summary>
		/// String, DispId 87. It is a different member from _QuickData, which carries DispId 0.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(87)]
		public virtual System.String QuickData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("QuickData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.QuickData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("QuickData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.QuickData = value;
			}
		}
		
		/// <summary>
		/// DispId 0 is the COM default-member id, and the class-level DefaultProperty attribute
		/// also names this member. QuickData and _QuickData each forward to their own control
		/// property, and this wrapper keeps no link between them.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(0)]
		public virtual System.String _QuickData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("_QuickData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx._QuickData;
			}
			set
			{
				if( ocx == null )
				   throw new AxHost.InvalidActiveXStateException("_QuickData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx._QuickData = value;
			}
		}
		
		/// <summary>
		/// RandomData, DispId 88, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(88)]
		public virtual GraphsLib.RandomDataConstants RandomData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("RandomData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.RandomData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("RandomData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.RandomData = value;
			}
		}
		
		/// <summary>
		/// String, DispId 89, passed through without trimming.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(89)]
		public virtual System.String RightTitle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("RightTitle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.RightTitle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("RightTitle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.RightTitle = value;
			}
		}
		
		/// <summary>
		/// RightTitleStyle, DispId 90.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(90)]
		public virtual GraphsLib.RightTitleStyleConstants RightTitleStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("RightTitleStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.RightTitleStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("RightTitleStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.RightTitleStyle = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 91. Values are not normalised here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(91)]
		public virtual System.Int16 Rotation
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Rotation", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Rotation;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Rotation", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Rotation = value;
			}
		}
		
		/// <summary>
		/// SDKMouse, DispId 92, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(92)]
		public virtual GraphsLib.SDKMouseConstants SDKMouse
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SDKMouse", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SDKMouse;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SDKMouse", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SDKMouse = value;
			}
		}
		
		/// <summary>
		/// SDKPaint, DispId 93. It is distinct from the SDKPaintEvent event further down.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(93)]
		public virtual GraphsLib.SDKPaintConstants SDKPaint
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SDKPaint", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SDKPaint;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SDKPaint", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SDKPaint = value;
			}
		}
		
		/// <summary>
		/// SeeThru, DispId 94, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(94)]
		public virtual GraphsLib.SeeThruConstants SeeThru
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SeeThru", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SeeThru;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SeeThru", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SeeThru = value;
			}
		}
		
		/// <summary>
		/// The only Boolean property in the class, with DispId 1. No conversion code appears here;
		/// the bool is handed to the control interface as is.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(1)]
		public virtual System.Boolean StackedTabs
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("StackedTabs", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.StackedTabs;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("StackedTabs", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.StackedTabs = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 95. Nothing here checks it against SurfaceColorMin.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(95)]
		public virtual System.Int16 SurfaceColorMax
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SurfaceColorMax", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SurfaceColorMax;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SurfaceColorMax", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SurfaceColorMax = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 96. It is independent of SurfaceColorMax on this side.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(96)]
		public virtual System.Int16 SurfaceColorMin
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SurfaceColorMin", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SurfaceColorMin;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SurfaceColorMin", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SurfaceColorMin = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 97, not System.Drawing.Color.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(97)]
		public virtual System.Int16 SurfaceWallColor
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SurfaceWallColor", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SurfaceWallColor;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SurfaceWallColor", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SurfaceWallColor = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 98, separate from the per-index Symbol methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(98)]
		public virtual System.Object SymbolData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SymbolData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SymbolData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SymbolData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SymbolData = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 99, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(99)]
		public virtual System.Int16 SymbolSize
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("SymbolSize", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.SymbolSize;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("SymbolSize", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.SymbolSize = value;
			}
		}
		
		/// <summary>
		/// ThickLines, DispId 100, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(100)]
		public virtual GraphsLib.ThickLinesConstants ThickLines
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ThickLines", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ThickLines;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ThickLines", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ThickLines = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 101. The per-index methods take their own index argument and do not read
		/// this value.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(101)]
		public virtual System.Int16 ThisPoint
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ThisPoint", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ThisPoint;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ThisPoint", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ThisPoint = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 102. Like ThisPoint, it is not consulted by any method in this class.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(102)]
		public virtual System.Int16 ThisSet
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ThisSet", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ThisSet;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ThisSet", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ThisSet = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 103, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(103)]
		public virtual System.Int16 TickEvery
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("TickEvery", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.TickEvery;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("TickEvery", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.TickEvery = value;
			}
		}
		
		/// <summary>
		/// Ticks, DispId 104, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(104)]
		public virtual GraphsLib.TicksConstants Ticks
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Ticks", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Ticks;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Ticks", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Ticks = value;
			}
		}
		
		/// <summary>
		/// Toolbar, DispId 105, separate from the per-index get_Tool/set_Tool methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(105)]
		public virtual GraphsLib.ToolbarConstants Toolbar
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("Toolbar", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.Toolbar;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("Toolbar", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.Toolbar = value;
			}
		}
		
		/// <summary>
		/// ToolStat, DispId 106, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(106)]
		public virtual GraphsLib.ToolStatConstants ToolStat
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ToolStat", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ToolStat;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ToolStat", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ToolStat = value;
			}
		}
		
		/// <summary>
		/// True3D, DispId 107, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(107)]
		public virtual GraphsLib.True3DConstants True3D
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3D", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.True3D;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3D", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.True3D = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 108. No range check here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(108)]
		public virtual System.Int16 True3DDepth
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3DDepth", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.True3DDepth;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3DDepth", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.True3DDepth = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 109, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(109)]
		public virtual System.Int16 True3DXGap
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3DXGap", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.True3DXGap;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3DXGap", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.True3DXGap = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 110, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(110)]
		public virtual System.Int16 True3DZGap
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3DZGap", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.True3DZGap;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("True3DZGap", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.True3DZGap = value;
			}
		}
		
		/// <summary>
		/// Single, DispId 111. XAxisMax and XAxisMin are forwarded independently; nothing here
		/// checks that max exceeds min or fixes the order in which the two are set.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(111)]
		public virtual System.Single XAxisMax
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisMax", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XAxisMax;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisMax", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XAxisMax = value;
			}
		}
		
		/// <summary>
		/// Single, DispId 112. A double assignment needs a cast and keeps about seven significant
		/// digits.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(112)]
		public virtual System.Single XAxisMin
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisMin", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XAxisMin;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisMin", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XAxisMin = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 113, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(113)]
		public virtual System.Int16 XAxisMinorTicks
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisMinorTicks", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XAxisMinorTicks;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisMinorTicks", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XAxisMinorTicks = value;
			}
		}
		
		/// <summary>
		/// XAxisPos, DispId 114, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(114)]
		public virtual GraphsLib.XAxisPosConstants XAxisPos
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisPos", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XAxisPos;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisPos", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XAxisPos = value;
			}
		}
		
		/// <summary>
		/// XAxisStyle, DispId 115.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(115)]
		public virtual GraphsLib.XAxisStyleConstants XAxisStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XAxisStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XAxisStyle = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 116. No relation to XAxisMinorTicks is enforced here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(116)]
		public virtual System.Int16 XAxisTicks
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisTicks", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XAxisTicks;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XAxisTicks", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XAxisTicks = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 117. It is the whole-value form beside the per-index XPos methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(117)]
		public virtual System.Object XPosData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("XPosData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.XPosData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("XPosData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.XPosData = value;
			}
		}
		
		/// <summary>
		/// Single, DispId 118. As with the X axis, YAxisMax and YAxisMin are set by separate calls
		/// with no consistency check.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(118)]
		public virtual System.Single YAxisMax
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisMax", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisMax;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisMax", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisMax = value;
			}
		}
		
		/// <summary>
		/// Single, DispId 119, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(119)]
		public virtual System.Single YAxisMin
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisMin", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisMin;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisMin", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisMin = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 120, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(120)]
		public virtual System.Int16 YAxisMinorTicks
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisMinorTicks", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisMinorTicks;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisMinorTicks", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisMinorTicks = value;
			}
		}
		
		/// <summary>
		/// YAxisPos, DispId 121, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(121)]
		public virtual GraphsLib.YAxisPosConstants YAxisPos
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisPos", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisPos;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisPos", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisPos = value;
			}
		}
		
		/// <summary>
		/// YAxisStyle, DispId 122.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(122)]
		public virtual GraphsLib.YAxisStyleConstants YAxisStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisStyle = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 123, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(123)]
		public virtual System.Int16 YAxisTicks
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisTicks", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisTicks;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisTicks", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisTicks = value;
			}
		}
		
		/// <summary>
		/// YAxisUse, DispId 124, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(124)]
		public virtual GraphsLib.YAxisUseConstants YAxisUse
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisUse", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YAxisUse;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YAxisUse", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YAxisUse = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 125. It is separate from the per-index YLabel methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(125)]
		public virtual System.Object YLabelText
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("YLabelText", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.YLabelText;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("YLabelText", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.YLabelText = value;
			}
		}
		
		/// <summary>
		/// Single, DispId 126. It is not compared with ZAxisMin here.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(126)]
		public virtual System.Single ZAxisMax
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisMax", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ZAxisMax;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisMax", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ZAxisMax = value;
			}
		}
		
		/// <summary>
		/// Single, DispId 127, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(127)]
		public virtual System.Single ZAxisMin
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisMin", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ZAxisMin;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisMin", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ZAxisMin = value;
			}
		}
		
		/// <summary>
		/// ZAxisStyle, DispId 128, enum forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(128)]
		public virtual GraphsLib.ZAxisStyleConstants ZAxisStyle
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisStyle", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ZAxisStyle;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisStyle", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ZAxisStyle = value;
			}
		}
		
		/// <summary>
		/// Int16, DispId 129, forwarded unchanged.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(129)]
		public virtual System.Int16 ZAxisTicks
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisTicks", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ZAxisTicks;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZAxisTicks", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ZAxisTicks = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 130, separate from the per-index ZLabel methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(130)]
		public virtual System.Object ZLabelText
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZLabelText", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ZLabelText;
			}
			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZLabelText", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ZLabelText = value;
			}
		}
		
		/// <summary>
		/// Object-typed, DispId 131, the whole-value form beside the per-index ZPos methods.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[DispId(131)]
		public virtual System.Object ZPosData
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZPosData", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ZPosData;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("ZPosData", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.ZPosData = value;
			}
		}
		
		/// <summary>
		/// String, DispId 132. It is distinct from the per-index DataField methods.
		/// </summary>
		[DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		[DispId(132)]
		public virtual System.String DataFields
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("DataFields", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DataFields;
			}

			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("DataFields", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.DataFields = value;
			}
		}
		
		/// <summary>
		/// Typed as GraphsLib.ICursor and kept off the property grid. The wrapper passes the
		/// reference on without inspecting it.
		/// </summary>
		[Browsable(false)]
		[DispId(133)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public virtual GraphsLib.ICursor DataSource
		{
			get
			{
				if (ocx == null )
					throw new AxHost.InvalidActiveXStateException("DataSource", AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.DataSource;
			}
			set
			{
				if( ocx == null )
					throw new AxHost.InvalidActiveXStateException("DataSource", AxHost.ActiveXInvokeKind.PropertySet);
				ocx.DataSource = value;
			}
		}

        /// <summary>
        /// String, DispId 134. No file I/O happens in this wrapper.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(134)]
        public virtual System.String GraphFile
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("GraphFile", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphFile;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("GraphFile", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.GraphFile = value;
            }
        }

        /// <summary>
        /// String, DispId 135, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(135)]
        public virtual System.String GraphName
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("GraphName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GraphName;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("GraphName", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.GraphName = value;
            }
        }

        /// <summary>
        /// String, DispId 136, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(136)]
        public virtual System.String LabelField
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelField", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelField;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelField", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelField = value;
            }
        }

        /// <summary>
        /// String, DispId 137, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(137)]
        public virtual System.String LegendField
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LegendField", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LegendField;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LegendField", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LegendField = value;
            }
        }

        /// <summary>
        /// Int16, DispId 138. No range check here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(138)]
        public virtual System.Int16 Bar2DGap
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Bar2DGap", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Bar2DGap;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Bar2DGap", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Bar2DGap = value;
            }
        }

        /// <summary>
        /// ClipGraph, DispId 139, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(139)]
        public virtual GraphsLib.ClipGraphConstants ClipGraph
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ClipGraph", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ClipGraph;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ClipGraph", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ClipGraph = value;
            }
        }

        /// <summary>
        /// String, DispId 140. The format text is passed through unparsed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(140)]
        public virtual System.String DataLabelFormat
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DataLabelFormat", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DataLabelFormat;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DataLabelFormat", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DataLabelFormat = value;
            }
        }

        /// <summary>
        /// String, DispId 141, passed through unparsed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(141)]
        public virtual System.String LabelXFormat
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXFormat", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelXFormat;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXFormat", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelXFormat = value;
            }
        }

        /// <summary>
        /// String, DispId 142, passed through unparsed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(142)]
        public virtual System.String LabelYFormat
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelYFormat", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelYFormat;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelYFormat", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelYFormat = value;
            }
        }

        /// <summary>
        /// String, DispId 143, passed through unparsed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(143)]
        public virtual System.String LabelZFormat
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelZFormat", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelZFormat;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelZFormat", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelZFormat = value;
            }
        }

        /// <summary>
        /// Int16, DispId 144, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(144)]
        public virtual System.Int16 LimitFillPattern
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitFillPattern", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitFillPattern;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitFillPattern", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitFillPattern = value;
            }
        }

        /// <summary>
        /// String, DispId 145, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(145)]
        public virtual System.String LimitHighLabel
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitHighLabel", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitHighLabel;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitHighLabel", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitHighLabel = value;
            }
        }

        /// <summary>
        /// Single, DispId 146. Nothing here checks it against LimitLowValue.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(146)]
        public virtual System.Single LimitHighValue
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitHighValue", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitHighValue;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitHighValue", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitHighValue = value;
            }
        }

        /// <summary>
        /// Int16, DispId 147, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(147)]
        public virtual System.Int16 LimitLinePattern
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLinePattern", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitLinePattern;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLinePattern", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitLinePattern = value;
            }
        }

        /// <summary>
        /// LimitLines, DispId 148, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(148)]
        public virtual GraphsLib.LimitLinesConstants LimitLines
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLines", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitLines;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLines", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitLines = value;
            }
        }

        /// <summary>
        /// String, DispId 149, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(149)]
        public virtual System.String LimitLowLabel
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLowLabel", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitLowLabel;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLowLabel", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitLowLabel = value;
            }
        }

        /// <summary>
        /// Single, DispId 150. It is set independently of LimitHighValue.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(150)]
        public virtual System.Single LimitLowValue
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLowValue", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LimitLowValue;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LimitLowValue", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LimitLowValue = value;
            }
        }

        /// <summary>
        /// Int16, DispId 151, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(151)]
        public virtual System.Int16 NewLineChar
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("NewLineChar", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.NewLineChar;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("NewLineChar", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.NewLineChar = value;
            }
        }

        /// <summary>
        /// Int16, DispId 152. RangeMax and RangeMin are forwarded by separate calls with no
        /// ordering check.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(152)]
        public virtual System.Int16 RangeMax
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RangeMax", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RangeMax;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RangeMax", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RangeMax = value;
            }
        }

        /// <summary>
        /// Int16, DispId 153, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(153)]
        public virtual System.Int16 RangeMin
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RangeMin", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.RangeMin;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("RangeMin", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.RangeMin = value;
            }
        }

        /// <summary>
        /// SmartLabels, DispId 154, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(154)]
        public virtual GraphsLib.SmartLabelsConstants SmartLabels
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SmartLabels", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SmartLabels;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SmartLabels", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SmartLabels = value;
            }
        }

        /// <summary>
        /// MissingData, DispId 155, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(155)]
        public virtual GraphsLib.MissingDataConstants MissingData
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MissingData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MissingData;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MissingData", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MissingData = value;
            }
        }

        /// <summary>
        /// Object-typed, unlike the ICursor-typed DataSource. No type test occurs, so any object
        /// reaches the control's setter, and a rejected value surfaces as whatever exception the
        /// COM call raises.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(156)]
        public virtual System.Object ISVDataSource
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ISVDataSource", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ISVDataSource;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ISVDataSource", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ISVDataSource = value;
            }
        }

        /// <summary>
        /// DispId values need not be consecutive: this one is 181, following 156. Each must equal
        /// the control's own id for the member.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(181)]
        public virtual System.String LabelXDateInc
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXDateInc", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelXDateInc;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXDateInc", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelXDateInc = value;
            }
        }

        /// <summary>
        /// String, DispId 182. No date parsing happens on this side.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(182)]
        public virtual System.String LabelXDateStart
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXDateStart", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelXDateStart;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXDateStart", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelXDateStart = value;
            }
        }

        /// <summary>
        /// LabelXType, DispId 183, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(183)]
        public virtual GraphsLib.LabelXTypeConstants LabelXType
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXType", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LabelXType;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LabelXType", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LabelXType = value;
            }
        }

        /// <summary>
        /// String path, DispId 184. No file access here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(184)]
        public virtual System.String MapFile
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapFile", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MapFile;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapFile", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MapFile = value;
            }
        }

        /// <summary>
        /// MapFormat, DispId 185, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(185)]
        public virtual GraphsLib.MapFormatConstants MapFormat
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapFormat", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MapFormat;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapFormat", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MapFormat = value;
            }
        }

        /// <summary>
        /// String, DispId 186, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(186)]
        public virtual System.String MapName
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapName", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MapName;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapName", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MapName = value;
            }
        }

        /// <summary>
        /// Object-typed, DispId 187. It is the whole-value form beside the per-index MapRefString
        /// methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(187)]
        public virtual System.Object MapRefStrings
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapRefStrings", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MapRefStrings;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MapRefStrings", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MapRefStrings = value;
            }
        }

        /// <summary>
        /// MissingLineMode, DispId 188, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(188)]
        public virtual GraphsLib.MissingLineModeConstants MissingLineMode
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MissingLineMode", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MissingLineMode;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MissingLineMode", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MissingLineMode = value;
            }
        }

        /// <summary>
        /// Object-typed, DispId 189, separate from the per-index OverlayExtra methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(189)]
        public virtual System.Object OverlayExtraData
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OverlayExtraData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.OverlayExtraData;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OverlayExtraData", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.OverlayExtraData = value;
            }
        }

        /// <summary>
        /// Int16, DispId 190. It is distinct from the per-index OverlayTrendSet methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(190)]
        public virtual System.Int16 OverlayTrendSets
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OverlayTrendSets", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.OverlayTrendSets;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OverlayTrendSets", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.OverlayTrendSets = value;
            }
        }

        /// <summary>
        /// Object-typed, DispId 191, the whole-value form beside the per-index OverlayXPos methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(191)]
        public virtual System.Object OverlayXPosData
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OverlayXPosData", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.OverlayXPosData;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OverlayXPosData", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.OverlayXPosData = value;
            }
        }

        /// <summary>
        /// TickStyle, DispId 192, enum forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(192)]
        public virtual GraphsLib.TickStyleConstants TickStyle
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TickStyle", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TickStyle;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TickStyle", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TickStyle = value;
            }
        }

        /// <summary>
        /// Int16, DispId 193. It is separate from the per-index TrendSet methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(193)]
        public virtual System.Int16 TrendSets
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TrendSets", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TrendSets;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TrendSets", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TrendSets = value;
            }
        }

        /// <summary>
        /// String, DispId 194. It is distinct from the per-index XPosField methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(194)]
        public virtual System.String XPosFields
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("XPosFields", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.XPosFields;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("XPosFields", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.XPosFields = value;
            }
        }

        /// <summary>
        /// Int16 with DispId 201. It is the scalar companion of the per-index EnhFontBehavior
        /// methods, and no code here keeps them aligned.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(201)]
        public virtual System.Int16 EnhancedFontBehavior
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("EnhancedFontBehavior", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.EnhancedFontBehavior;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("EnhancedFontBehavior", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.EnhancedFontBehavior = value;
            }
        }

        /// <summary>
        /// Int16, DispId 202. It is separate from FontSize and from the per-index FSizeEx methods.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(202)]
        public virtual System.Int16 FontSizeEx
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("FontSizeEx", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.FontSizeEx;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("FontSizeEx", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.FontSizeEx = value;
            }
        }

        /// <summary>
        /// Int16, DispId 203. No range check here.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(203)]
        public virtual System.Int16 ImageFileCompression
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ImageFileCompression", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ImageFileCompression;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ImageFileCompression", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ImageFileCompression = value;
            }
        }

        /// <summary>
        /// String, DispId 206, forwarded exactly as given.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(206)]
        public virtual System.String ADODataSource
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ADODataSource", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ADODataSource;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ADODataSource", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ADODataSource = value;
            }
        }

        /// <summary>
        /// String, DispId 207, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(207)]
        public virtual System.String ADODataTable
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ADODataTable", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ADODataTable;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ADODataTable", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ADODataTable = value;
            }
        }

        /// <summary>
        /// String, DispId 208. The text reaches the control without escaping or validation on this
        /// side.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(208)]
        public virtual System.String ADOWhereClause
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ADOWhereClause", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ADOWhereClause;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ADOWhereClause", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ADOWhereClause = value;
            }
        }

        /// <summary>
        /// Int16, DispId 209, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(209)]
        public virtual System.Int16 BarGradients
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BarGradients", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BarGradients;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BarGradients", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BarGradients = value;
            }
        }

        /// <summary>
        /// Int16, DispId 210, and the last forwarding property in the class.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [DispId(210)]
        public virtual System.Int16 GanttGradients
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("GanttGradients", AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.GanttGradients;
            }

            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("GanttGradients", AxHost.ActiveXInvokeKind.PropertySet);
                ocx.GanttGradients = value;
            }
        }

        #endregion

        #region "_DGraph"

        /// <summary>
        /// Private backing delegate for HotHit. Inside the class, only this field can be invoked,
        /// which is why RaiseOnHotHit tests and calls it rather than the public event.
        /// </summary>
        event _DGraphEvents_HotHitEventHandler HotHitEvent;

        /// <summary>
        /// Custom accessors marked Synchronized lock this instance while a handler is added or
        /// removed, so concurrent subscriptions do not drop each other's delegates.
        /// </summary>
        public event _DGraphEvents_HotHitEventHandler HotHit
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{HotHitEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {HotHitEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for SDKHit, invoked only by RaiseOnSDKHit.
        /// </summary>
        event _DGraphEvents_SDKHitEventHandler SDKHitEvent;

        /// <summary>
        /// Same Synchronized add/remove pattern as HotHit, storing handlers in SDKHitEvent.
        /// </summary>
        public event _DGraphEvents_SDKHitEventHandler SDKHit
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{SDKHitEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {SDKHitEvent -= value; }
        }

        /// <summary>
        /// The backing field name doubles the suffix because the public event is itself named
        /// SDKPaintEvent. Rename both together to keep them matched.
        /// </summary>
        event System.EventHandler SDKPaintEventEvent;

        /// <summary>
        /// Uses the plain System.EventHandler signature, so handlers receive EventArgs with no
        /// control-specific data.
        /// </summary>
        public event System.EventHandler SDKPaintEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{SDKPaintEventEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {SDKPaintEventEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for SDKPress.
        /// </summary>
        event _DGraphEvents_SDKPressEventHandler SDKPressEvent;

        /// <summary>
        /// Synchronized accessors store handlers in SDKPressEvent; RaiseOnSDKPress reads that
        /// field.
        /// </summary>
        public event _DGraphEvents_SDKPressEventHandler SDKPress
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{SDKPressEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {SDKPressEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for SDKTrack.
        /// </summary>
        event _DGraphEvents_SDKTrackEventHandler SDKTrackEvent;

        /// <summary>
        /// Synchronized add/remove over SDKTrackEvent.
        /// </summary>
        public event _DGraphEvents_SDKTrackEventHandler SDKTrack
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{SDKTrackEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {SDKTrackEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for ToolHit.
        /// </summary>
        event _DGraphEvents_ToolHitEventHandler ToolHitEvent;

        /// <summary>
        /// Synchronized add/remove over ToolHitEvent.
        /// </summary>
        public event _DGraphEvents_ToolHitEventHandler ToolHit
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{ToolHitEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {ToolHitEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for PropertiesSet, which carries plain EventArgs.
        /// </summary>
        event System.EventHandler PropertiesSetEvent;

        /// <summary>
        /// Synchronized add/remove over PropertiesSetEvent.
        /// </summary>
        public event System.EventHandler PropertiesSet
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{PropertiesSetEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {PropertiesSetEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for HotTrack.
        /// </summary>
        event _DGraphEvents_HotTrackEventHandler HotTrackEvent;

        /// <summary>
        /// Synchronized add/remove over HotTrackEvent.
        /// </summary>
        public event _DGraphEvents_HotTrackEventHandler HotTrack
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{HotTrackEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {HotTrackEvent -= value; }
        }

        /// <summary>
        /// Backing delegate for the public ClickEvent. It is separate from the base control's Click
        /// event, so handlers on one are not called by the other's raise method.
        /// </summary>
        event System.EventHandler ClickEventEvent;

        /// <summary>
        /// Synchronized add/remove over ClickEventEvent.
        /// </summary>
        public event System.EventHandler ClickEvent
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{ClickEventEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {ClickEventEvent -= value; }
        }

        /// <summary>
        /// Backing field for DblClick. Here the private name ends in Event and the public one does
        /// not, the reverse of the group below, which has no separate public event.
        /// </summary>
        event System.EventHandler DblClickEvent;

        /// <summary>
        /// Synchronized add/remove over DblClickEvent.
        /// </summary>
        public event System.EventHandler DblClick
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add{DblClickEvent += value; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove {DblClickEvent -= value; }
        }

        /// <summary>
        /// The six key and mouse events are public field-like events with compiler-generated
        /// accessors and no Synchronized attribute. Their public names end in Event, and code
        /// outside the class can subscribe but cannot raise them.
        /// </summary>
        public event _DGraphEvents_KeyDownEventHandler KeyDownEvent;

        /// <summary>
        /// Field-like event raised only through RaiseOnKeyPressEvent.
        /// </summary>
        public event _DGraphEvents_KeyPressEventHandler KeyPressEvent;

        /// <summary>
        /// Field-like event raised only through RaiseOnKeyUpEvent.
        /// </summary>
        public event _DGraphEvents_KeyUpEventHandler KeyUpEvent;

        /// <summary>
        /// Field-like event raised only through RaiseOnMouseDownEvent.
        /// </summary>
        public event _DGraphEvents_MouseDownEventHandler MouseDownEvent;

        /// <summary>
        /// Field-like event raised only through RaiseOnMouseMoveEvent.
        /// </summary>
        public event _DGraphEvents_MouseMoveEventHandler MouseMoveEvent;

        /// <summary>
        /// Field-like event raised only through RaiseOnMouseUpEvent.
        /// </summary>
        public event _DGraphEvents_MouseUpEventHandler MouseUpEvent;

        /// <summary>
        /// Internal, so only code in this assembly can raise it. The sender and arguments pass
        /// through unchanged rather than being replaced by this control, and with no subscribers
        /// the null test makes the call a no-op.
        /// </summary>
        internal void RaiseOnHotHit(object sender, _DGraphEvents_HotHitEvent e)
        {
            if (HotHitEvent != null) HotHitEvent(sender, e);
        }

        /// <summary>
        /// Invokes SDKHitEvent with the caller's sender and argument object; with no handlers
        /// nothing happens.
        /// </summary>
        internal void RaiseOnSDKHit(object sender, _DGraphEvents_SDKHitEvent e)
        {
            if (SDKHitEvent != null) SDKHitEvent(sender, e);
        }

        /// <summary>
        /// Invokes SDKPaintEventEvent. Nothing here is tied to the base control's Paint event.
        /// </summary>
        internal void RaiseOnSDKPaintEvent(object sender, System.EventArgs e)
        {
            if (SDKPaintEventEvent != null) SDKPaintEventEvent(sender, e);
        }

        /// <summary>
        /// Invokes SDKPressEvent when at least one handler is subscribed.
        /// </summary>
        internal void RaiseOnSDKPress(object sender, _DGraphEvents_SDKPressEvent e)
        {
            if (SDKPressEvent != null) SDKPressEvent(sender, e);
        }

        /// <summary>
        /// Invokes SDKTrackEvent when at least one handler is subscribed.
        /// </summary>
        internal void RaiseOnSDKTrack(object sender, _DGraphEvents_SDKTrackEvent e)
        {
            if (SDKTrackEvent != null) SDKTrackEvent(sender, e);
        }

        /// <summary>
        /// Invokes ToolHitEvent, passing sender and arguments through unchanged.
        /// </summary>
        internal void RaiseOnToolHit(object sender, _DGraphEvents_ToolHitEvent e)
        {
            if (ToolHitEvent != null) ToolHitEvent(sender, e);
        }

        /// <summary>
        /// Invokes PropertiesSetEvent with the EventArgs it receives.
        /// </summary>
        internal void RaiseOnPropertiesSet(object sender, System.EventArgs e)
        {
            if (PropertiesSetEvent != null) PropertiesSetEvent(sender, e);
        }

        /// <summary>
        /// Invokes HotTrackEvent when handlers exist.
        /// </summary>
        internal void RaiseOnHotTrack(object sender, _DGraphEvents_HotTrackEvent e)
        {
            if (HotTrackEvent != null) HotTrackEvent(sender, e);
        }

        /// <summary>
        /// Invokes ClickEventEvent, not the base Click event.
        /// </summary>
        internal void RaiseOnClickEvent(object sender, System.EventArgs e)
        {
            if (ClickEventEvent != null) ClickEventEvent(sender, e);
        }

        /// <summary>
        /// Invokes DblClickEvent when handlers exist.
        /// </summary>
        internal void RaiseOnDblClick(object sender, System.EventArgs e)
        {
            if (DblClickEvent != null) DblClickEvent(sender, e);
        }

        /// <summary>
        /// Invokes the public KeyDownEvent field-like event directly, which is allowed here because
        /// the code is inside the declaring class.
        /// </summary>
        internal void RaiseOnKeyDownEvent(object sender, _DGraphEvents_KeyDownEvent e)
        {
            if (KeyDownEvent != null) KeyDownEvent(sender, e);
        }

        /// <summary>
        /// Invokes KeyPressEvent when handlers exist.
        /// </summary>
        internal void RaiseOnKeyPressEvent(object sender, _DGraphEvents_KeyPressEvent e)
        {
            if (KeyPressEvent != null) KeyPressEvent(sender, e);
        }

        /// <summary>
        /// Invokes KeyUpEvent when handlers exist.
        /// </summary>
        internal void RaiseOnKeyUpEvent(object sender, _DGraphEvents_KeyUpEvent e)
        {
            if (KeyUpEvent != null) KeyUpEvent(sender, e);
        }

        /// <summary>
        /// Invokes MouseDownEvent with the supplied argument object.
        /// </summary>
        internal void RaiseOnMouseDownEvent(object sender, _DGraphEvents_MouseDownEvent e)
        {
            if (MouseDownEvent != null) MouseDownEvent(sender, e);
        }

        /// <summary>
        /// Invokes MouseMoveEvent when handlers exist.
        /// </summary>
        internal void RaiseOnMouseMoveEvent(object sender, _DGraphEvents_MouseMoveEvent e)
        {
            if (MouseMoveEvent != null) MouseMoveEvent(sender, e);
        }

        /// <summary>
        /// Invokes MouseUpEvent; it is the last of the RaiseOn entry points, and each one calls
        /// exactly one backing delegate.
        /// </summary>
        internal void RaiseOnMouseUpEvent(object sender, _DGraphEvents_MouseUpEvent e)
        {
            if (MouseUpEvent != null) MouseUpEvent(sender, e);
        }

        #endregion
	}
}

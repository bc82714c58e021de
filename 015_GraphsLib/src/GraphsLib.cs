namespace GraphsLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// _DGraph Interface
    /// </summary>
    [ComImport]
    [TypeLibType(4224)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [GuidAttribute("827E9F51-96A4-11CF-823E-000021570103")]
    public interface _DGraph {
        
        /// <summary>
        /// Each get_/set_ pair shares one DispId because a dispinterface reaches a property by its
        /// dispatch ID alone; the get or put is chosen at call time. Changing one half's DispId
        /// splits the pair into two unrelated members.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(158)]
        float get_Data(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(158)]
        void set_Data(short Index, float p1);
        
        /// <summary>
        /// The BStr marshaling on string returns and parameters sets the OLE Automation string form
        /// the control exchanges; without it the default string marshaling for this member may not
        /// match what the control expects.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(159)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DataLabel(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(159)]
        void set_DataLabel(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(160)]
        float get_EBarDataMinus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(160)]
        void set_EBarDataMinus(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(161)]
        float get_EBarDataPlus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(161)]
        void set_EBarDataPlus(short Index, float p1);
        
        /// <summary>
        /// EBarXPosMinus and EBarXPosPlus form a minus and plus pair at DispIds 162 and 163, next
        /// to EBarDataMinus and EBarDataPlus at 160 and 161.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(162)]
        float get_EBarXPosMinus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(162)]
        void set_EBarXPosMinus(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(163)]
        float get_EBarXPosPlus(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(163)]
        void set_EBarXPosPlus(short Index, float p1);
        
        /// <summary>
        /// Extra and OverlayExtra take a short value, while Data and OverlayData take float; the
        /// value type is fixed per property by the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(164)]
        short get_Extra(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(164)]
        void set_Extra(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(165)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_FName(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(165)]
        void set_FName(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// FSize and FSizeEx are both short and indexed the same way, but they are separate
        /// properties with separate DispIds.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(166)]
        short get_FSize(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(166)]
        void set_FSize(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(167)]
        short get_FStyle(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(167)]
        void set_FStyle(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(168)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_Label(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(168)]
        void set_Label(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(169)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_Legend(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(169)]
        void set_Legend(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(170)]
        float get_OverlayData(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(170)]
        void set_OverlayData(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(171)]
        short get_Pattern(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(171)]
        void set_Pattern(short Index, short p1);
        
        /// <summary>
        /// Only a getter is declared for DispId 172, so this value can be read but not written
        /// through this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(172)]
        float get_SDKInfo(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(173)]
        short get_Symbol(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(173)]
        void set_Symbol(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(174)]
        short get_Tool(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(174)]
        void set_Tool(short Index, short p1);
        
        /// <summary>
        /// XPos, OverlayXPos and ZPos take float positions indexed by a short, like Data, so an
        /// index past 32767 cannot be passed through this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(175)]
        float get_XPos(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(175)]
        void set_XPos(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(176)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_YLabel(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(176)]
        void set_YLabel(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(177)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_ZLabel(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(177)]
        void set_ZLabel(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(178)]
        float get_ZPos(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(178)]
        void set_ZPos(short Index, float p1);
        
        /// <summary>
        /// PrintInfo is read and written as int, unlike the short and float members around it; a
        /// narrower type would not match the control's declaration.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(179)]
        int get_PrintInfo(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(179)]
        void set_PrintInfo(short Index, int p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(180)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_DataField(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(180)]
        void set_DataField(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        /// <summary>
        /// DispIds jump from 180 to 195 here; the numbers come from the control and must not be
        /// closed up.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(195)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_MapRefString(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(195)]
        void set_MapRefString(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(196)]
        short get_OverlayExtra(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(196)]
        void set_OverlayExtra(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(197)]
        float get_OverlayXPos(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(197)]
        void set_OverlayXPos(short Index, float p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(198)]
        short get_TrendSet(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(198)]
        void set_TrendSet(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(199)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string get_XPosField(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(199)]
        void set_XPosField(short Index, [MarshalAs(UnmanagedType.BStr)] string p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(200)]
        short get_OverlayTrendSet(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(200)]
        void set_OverlayTrendSet(short Index, short p1);
        
        /// <summary>
        /// EnhFontBehavior and FSizeEx sit at DispIds 204 and 205, after a gap from 200; these
        /// numbers must match the control's type library exactly, not be renumbered in sequence.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(204)]
        short get_EnhFontBehavior(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(204)]
        void set_EnhFontBehavior(short Index, short p1);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(205)]
        short get_FSizeEx(short Index);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [SpecialName]
        [DispId(205)]
        void set_FSizeEx(short Index, short p1);
    }
    
    /// <summary>
    /// _DGraphEvents Interface
    /// </summary>
    [ComImport]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(((short)(2)))]
    [GuidAttribute("827E9F52-96A4-11CF-823E-000021570103")]
    [TypeLibType(4096)]
    public interface _DGraphEvents {
        
        /// <summary>
        /// The event parameters passed by ref let a handler's assignment flow back to the control
        /// once the handler returns; changing one to a by-value parameter drops any value the
        /// handler writes.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void HotHit(ref short HitSet, ref short HitPoint);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void SDKHit(ref short HitRegion);
        
        /// <summary>
        /// SDKPaint and PropertiesSet carry no arguments.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void SDKPaint();
        
        /// <summary>
        /// PressX and PressY sit beside PressDataX and PressDataY, so one press is reported as two
        /// coordinate pairs; keep the five parameters in this order, since a dispinterface event
        /// passes its arguments by position.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        void SDKPress(ref short PressStatus, ref double PressX, ref double PressY, ref double PressDataX, ref double PressDataY);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        void SDKTrack(ref double TrackX, ref double TrackY, ref double TrackDataX, ref double TrackDataY);
        
        /// <summary>
        /// ToolNum is passed by ref like the other hit event arguments, so a handler can write back
        /// to it as well as read it.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void ToolHit(ref short ToolNum);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        void PropertiesSet();
        
        /// <summary>
        /// HotTrack takes the four coordinates of SDKTrack followed by the HitSet and HitPoint pair
        /// of HotHit, in that order; the two shorts must stay last.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        void HotTrack(ref double TrackX, ref double TrackY, ref double TrackDataX, ref double TrackDataY, ref short HitSet, ref short HitPoint);
        
        /// <summary>
        /// Negative DispIds from -600 to -607 are the standard OLE stock event IDs for click,
        /// double click, key and mouse events, so these are matched by that ID, not by name.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-600)]
        void Click();
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-601)]
        void DblClick();
        
        /// <summary>
        /// KeyCode is passed by ref while Shift is by value, so a handler can replace the key code
        /// but not the shift state.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-602)]
        void KeyDown(ref short KeyCode, short Shift);
        
        /// <summary>
        /// KeyAscii is passed by ref, so a value the handler assigns is returned to the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-603)]
        void KeyPress(ref short KeyAscii);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-604)]
        void KeyUp(ref short KeyCode, short Shift);
        
        /// <summary>
        /// X and Y carry the stdole OLE_XPOS_PIXELS and OLE_YPOS_PIXELS aliases, so they are pixel
        /// positions, unlike the double coordinates passed to SDKPress and SDKTrack.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-605)]
        void MouseDown(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-606)]
        void MouseMove(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
        
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-607)]
        void MouseUp(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int X, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int Y);
    }
}

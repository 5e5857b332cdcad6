/*
 * Lays out one table row inside a composition: each cell gets a width, is measured into its own
 * area, and all the cell areas are then given one common height. Measure is a resumable state
 * machine driven by the inherited _state and _freshBreak fields. It can return BreakBefore to ask
 * for a new region and ContentBreak to continue the row in a new region, and it keeps going on the
 * next call from the state it stored. The Create step saves the scene and fills _fw, _sw and _dw,
 * which the Layout and Flush steps then use to size the cells. Stretch later extends the row's
 * last-added areas to the scene bottom, and Reset clears the cells' and the row's measured state
 * so the row can be measured again.
 */
using System;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report.Table
{
    internal class TableRow : Element, ITableRow
    {
        /// <summary>
        /// Owning table as passed to the constructor; ApplyPattern reads its Pattern. It is
        /// separate from parent, which InitializeParent sets.
        /// </summary>
        protected Table _table;
        protected Height _height;
        protected VerticalMargins _margins;
        /// <summary>
        /// Cells in left-to-right order; Measure and Stretch pair the Nth cell with the Nth area
        /// that the row adds to the composition.
        /// </summary>
        protected TableCellCollection _cells;
        /// <summary>
        /// When set, a row that reports ContentBreak on a non-fresh region is moved whole with
        /// BreakBefore instead of being split.
        /// </summary>
        protected bool _keepSolid;
        /// <summary>
        /// Only stored and returned here; Measure does not read it.
        /// </summary>
        protected bool _keepWithNext;

        /// <summary>
        /// Sum of the Max bounds of fixed-width cells, computed in the Create step.
        /// </summary>
        protected float _fw;
        /// <summary>
        /// Scene width left after the fixed cells (never below 0), shared out among the non-fixed
        /// cells in proportion to their Max bounds.
        /// </summary>
        protected float _dw;
        /// <summary>
        /// Sum of the Max bounds of relative, max and auto width cells; the share is skipped when
        /// it is 0.
        /// </summary>
        protected float _sw;
        /// <summary>
        /// Common cell height from the last Layout or Flush pass, without the row margins; Reset
        /// sets it to 0.
        /// </summary>
        protected float _activeHeight;

        /// <summary>
        /// Stays null until InitializeParent is called.
        /// </summary>
        private ITable parent;

        //////////////////////////////////////////////////////////////////

        public TableRow(Report report, Table table)
            : base(report)
        {
            _table = table;
            // A new row starts with auto height, so Normal measuring goes through the Layout step
            // and not Flush.
            _height = AutoHeight.Instance;
            _cells = new TableCellCollection();
        }

        //////////////////////////////////////////////////////////////////

        #region ITableRow Members

        public float ActiveHeight
        {
            get
            {
                return _activeHeight;
            }
        }

        public TableCellCollection Cells
        {
            get
            {
                return _cells;
            }
        }

        public Height Height
        {
            get
            {
                return _height;
            }
            set
            {
                // Null is rejected so that Measure can always read _height.Type.
                if (value == null)
                {
                    throw new ArgumentNullException();
                }
                _height = value;
            }
        }

        public bool KeepSolid
        {
            get
            {
                return _keepSolid;
            }
            set
            {
                _keepSolid = value;
            }
        }

        public bool KeepWithNext
        {
            get
            {
                return _keepWithNext;
            }
            set
            {
                _keepWithNext = value;
            }
        }

        public ITable Parent
        {
            get
            {
                return parent;
            }
        }

        public Infragistics.Documents.Reports.Report.VerticalMargins Margins
        {
            get
            {
                // Reading Margins creates and keeps a private instance. Code that only needs the
                // values should use MarginsResolved, which allocates nothing.
                if (_margins == null)
                {
                    _margins = new VerticalMargins();
                }
                return _margins;
            }
            set
            {
                if (value == null)
                {
                    throw new ArgumentNullException();
                }
                _margins = value;
            }
        }

        internal VerticalMargins MarginsResolved
        {
            get
            {
                // Falls back to the static DefaultMargins, so rows without their own margins share
                // one object.
                if (_margins == null)
                {
                    return DefaultMargins;
                }
                return _margins;
            }
        }

        public Table Table
        {
            get
            {
                return _table;
            }
        }

        public ITableCell AddCell()
        {
            TableCell cell = new TableCell(_report, this);
            // The table's cell pattern is applied before the cell is added and parented, so the
            // pattern sets the cell's starting values.
            ApplyPattern(cell);
            _cells.Add(cell);
            cell.InitializeParent(this);
            return cell;
        }

        /// <summary>
        /// One instance shared by every row that has no margins of its own; changing it would
        /// affect all those rows.
        /// </summary>
        private static VerticalMargins DefaultMargins = new VerticalMargins();

        #endregion

        //////////////////////////////////////////////////////////////////

        #region ITable Members

        public void InitializeParent(ITable parent)
        {
            // A null parent throws, so a successful call always leaves Parent non-null.
            if (parent == null)
            {
                throw new ArgumentNullException("parent");
            }
            this.parent = parent;
        }

        #endregion

        //////////////////////////////////////////////////////////////////

        public void Stretch(Composition composition)
        {
            // Absolute bottom edge of the current scene; every cell area is stretched down to this
            // line.
            float scene = composition.Scene.Top + composition.Scene.Height;
            // This row's cell areas are taken to be the last _cells.Count entries of the content.
            // With 3 cells and 10 areas, areas 7, 8 and 9 are used.
            int target = composition.Content.Count - _cells.Count;
            for (int i = 0, n = _cells.Count; i < n; i++)
            {
                TableCell cell = _cells[i];
                Area area = composition.Content[target];
                area.Height = scene - area.Top;
                // Only nested compositions need their scene reset and content realigned to the new
                // height; a plain area just takes the height.
                if (area is Composition)
                {
                    area.ResetScene();
                    Composition child = (Composition)area;
                    Composition.AlignHorizontal(child, cell.AlignmentResolved, Layout.Vertical);
                    Composition.AlignVertical(child, cell.AlignmentResolved, Layout.Vertical);
                }
                target++;
            }
        }

        protected virtual void ApplyPattern(ITableCell cell)
        {
            if (_table.Pattern != null)
            {
                _table.Pattern.Row.Cell.Apply(cell);
            }
        }

        /// <summary>
        /// Sums each cell's Min and Max, so the row's range is the total of its cells' ranges side
        /// by side. A row with no cells gives (0, 0).
        /// </summary>
        public override Bounds GetBounds(Composition composition, IGraphics graphics)
        {
            float min = 0;
            float max = 0;
            for (int i = 0, n = _cells.Count; i < n; i++)
            {
                TableCell cell = _cells[i];
                Bounds area = cell.GetBounds(composition, graphics);
                min += area.Min;
                max += area.Max;
            }
            return new Bounds(min, max);
        }

        public override MeasureResult Measure(Composition composition, IGraphics graphics, MeasureMode mode)
        {
            // Target height for non-auto rows. It stays 0 for Auto and for any other type.
            float sizeHeight = 0;
            switch (_height.Type)
            {
                case HeightType.Fixed:
                    sizeHeight = ((FixedHeight)_height).Value;
                    break;
                case HeightType.Relative:
                    RelativeHeight relativeHeight = (RelativeHeight)_height;
                    // The relative value is a percentage of the residual height less the row
                    // margins. With 300 residual, margins of 10 and 10 and a value of 50, the
                    // result is 280 * 50 / 100 = 140 before the optional constraint.
                    sizeHeight = composition.ResidualHeight - MarginsResolved.Top - MarginsResolved.Bottom;
                    sizeHeight *= relativeHeight.Value / 100;
                    if (relativeHeight.Constraint != null)
                    {
                        sizeHeight = relativeHeight.Constraint.Apply(sizeHeight);
                    }
                    break;
                case HeightType.Max:
                    sizeHeight = composition.ResidualHeight - MarginsResolved.Top - MarginsResolved.Bottom; ;
                    break;
            }
            // Clamps the result, because the residual height can be smaller than the margins.
            if (sizeHeight < 0)
            {
                sizeHeight = 0;
            }
            // Each pass handles one state. It returns only from CheckOffset and Layout when a
            // break is needed, and otherwise loops until the state reaches End.
            while (true)
            {
                switch (_state)
                {
                    case MeasureState.Start:
                        // First attempt on the current region, so a cell asking to break is
                        // allowed to push the row on.
                        _freshBreak = false;
                        switch (mode)
                        {
                            case MeasureMode.Normal:
                                // In Normal mode the row first checks that it fits. In the flush
                                // modes it is laid out at once, whatever space is left.
                                _state = MeasureState.CheckOffset;
                                break;
                            case MeasureMode.Flush:
                            case MeasureMode.MasterFlush:
                                _state = MeasureState.Create;
                                break;
                            default:
                                break;
                        }
                        break;
                    case MeasureState.FreshBreak:
                        // The row has already moved to a new region, so Layout flushes cells that
                        // ask to break instead of breaking again.
                        _freshBreak = true;
                        switch (mode)
                        {
                            case MeasureMode.Normal:
                                _state = MeasureState.CheckOffset;
                                break;
                            case MeasureMode.Flush:
                            case MeasureMode.MasterFlush:
                                _state = MeasureState.Create;
                                break;
                            default:
                                break;
                        }
                        break;
                    case MeasureState.CheckOffset:
                        {
                            // Space the row needs before any content: both margins, plus the
                            // target height when the height is not Auto.
                            float offset = MarginsResolved.Top + MarginsResolved.Bottom;
                            if (_height.Type != HeightType.Auto)
                            {
                                offset += sizeHeight;
                            }
                            // The stored FreshBreak state makes the next call after the region
                            // change go through CheckOffset again, now with _freshBreak set.
                            if (composition.ResidualHeight < offset)
                            {
                                _state = MeasureState.FreshBreak;
                                return MeasureResult.BreakBefore;
                            }
                            else
                            {
                                _state = MeasureState.Create;
                            }
                        }
                        break;
                    case MeasureState.Create:
                        {
                            //делается видимым для сокращения длинных конструкций MarginsResolved.
                            VerticalMargins margins = MarginsResolved;
                            //выделение некоторого пространства под график
                            composition.SaveScene();
                            // SaveScene comes first because this step and the later Left shifts
                            // change the scene, and each Layout or Flush exit restores it.
                            composition.Scene.Top += composition.ActiveHeight + margins.Top;
                            // The scene height becomes the free height inside the row margins.
                            composition.Scene.Height = composition.ResidualHeight - margins.Top - margins.Bottom;
                            //нормализация фиксированной и относительной ширин относительно размеров контейнера
                            _fw = 0;
                            _sw = 0;
                            // Each GetBounds is computed against the new scene, after Top and
                            // Height have been adjusted.
                            for (int i = 0, n = _cells.Count; i < n; i++)
                            {
                                TableCell cell = _cells[i];
                                switch (cell.Width.Type)
                                {
                                    case WidthType.Fixed:
                                        _fw += cell.GetBounds(composition, graphics).Max;
                                        break;
                                    case WidthType.Relative:
                                    case WidthType.Max:
                                    case WidthType.Auto:
                                        _sw += cell.GetBounds(composition, graphics).Max;
                                        break;
                                    default:
                                        break;
                                }
                            }
                            // Example: with a scene width of 500 and one fixed cell of Max 100,
                            // _dw is 400.
                            _dw = composition.Scene.Width - _fw;
                            if (_dw < 0)
                            {
                                _dw = 0;
                            }
                            // Only auto-height rows in Normal mode use Layout, which can break.
                            // Fixed, relative and max rows, and any flush mode, go to Flush.
                            if (mode == MeasureMode.Normal && _height.Type == HeightType.Auto)
                            {
                                _state = MeasureState.Layout;
                            }
                            else
                            {
                                _state = MeasureState.Flush;
                            }
                        }
                        break;
                    case MeasureState.Layout:
                        {
                            // Content index where this row's areas start, used to undo or resize
                            // exactly the areas this pass added.
                            int oldh = composition.Content.Count;
                            bool nested = false;
                            bool broken = false;
                            float h = 0;
                            bool ok = true;
                            // Stops at the first cell that needs a break, so the cells after it
                            // are neither measured nor placed.
                            for (int i = 0, n = _cells.Count; !nested && i < n; i++)
                            {
                                TableCell cell = _cells[i];
                                if (!cell.Measured)
                                {
                                    //динамическое вычисление ширины ячейки по пропорции
                                    switch (cell.Width.Type)
                                    {
                                        case WidthType.Fixed:
                                            cell.ActiveWidth = ((FixedWidth)cell.Width).Value;
                                            break;
                                        case WidthType.Relative:
                                        case WidthType.Max:
                                        case WidthType.Auto:
                                            if (_sw > 0)
                                            {
                                                // Share of the free width in proportion to Max, less
                                                // the cell's horizontal margins. With _dw 400 and
                                                // _sw 300, a cell of Max 200 gets 266.67 and a cell
                                                // of Max 100 gets 133.33, each before its margins
                                                // are taken off.
                                                cell.ActiveWidth = cell.GetBounds(composition, graphics).Max * _dw / _sw - cell.MarginsResolved.Left - cell.MarginsResolved.Right;
                                            }
                                            break;
                                        default:
                                            break;
                                    }
                                    //разметка ячеек и проверка
                                    switch (cell.Measure(composition, graphics, MeasureMode.Normal))
                                    {
                                        case MeasureResult.BreakBefore:
                                            // On a fresh region, breaking again would not help, so
                                            // the cell is forced to lay out what fits.
                                            if (_freshBreak)
                                            {
                                                cell.Measure(composition, graphics, MeasureMode.MasterFlush);
                                            }
                                            else
                                            {
                                                nested = true;
                                            }
                                            break;
                                        // Some cell continues in the next region. The row still
                                        // completes this pass and reports ContentBreak at the end.
                                        case MeasureResult.ContentBreak:
                                            broken = true;
                                            break;
                                    }
                                    if (!nested)
                                    {
                                        // The cell's measured area is taken to be the last content
                                        // entry. Only non-empty areas raise the row height h and
                                        // mark the row as having content.
                                        Area area = composition.Content[composition.Content.Count - 1];
                                        if (!area.Empty)
                                        {
                                            float ah = area.Height;
                                            if (h < ah)
                                            {
                                                h = ah;
                                            }
                                            ok = false;
                                        }
                                    }
                                }
                                else
                                {
                                    //простое добавление ячейки
                                    Area area = new Area();
                                    area.Left = composition.Scene.Left + cell.MarginsResolved.Left;
                                    area.Top = composition.Scene.Top;
                                    area.Width = cell.ActiveWidth;
                                    area.Borders = cell.BordersResolved;
                                    // Margins are set only when a side is non-zero, which leaves
                                    // the area's default margins otherwise.
                                    if (cell.MarginsResolved.Left > 0 || cell.MarginsResolved.Right > 0)
                                    {
                                        area.Margins = new Margins(cell.MarginsResolved.Left, cell.MarginsResolved.Right, 0, 0);
                                    }
                                    area.Paddings = cell.Paddings;
                                    area.Background = cell.Background;
                                    composition.Content.Add(area);
                                    area.Parent = composition;
                                }
                                //смещение фокуса изменения ширины
                                composition.Scene.Left += cell.ActiveWidth + cell.MarginsResolved.Left + cell.MarginsResolved.Right;
                            }
                            // When KeepSolid is set on a non-fresh region, a split is turned into
                            // a whole-row break.
                            if (!_freshBreak && _keepSolid && broken)
                            {
                                nested = true;
                            }
                            // Undo everything: the cell state, the areas added by this pass and
                            // the scene. If the row was already on a fresh region, the cell that
                            // asked to break is flushed in place instead of breaking again.
                            if (nested)
                            {
                                //объект выходит за пределы контейнера
                                Reset();
                                // Removes every area added since oldh, including placeholders for
                                // cells that were already measured.
                                composition.Content.RemoveRange(oldh, composition.Content.Count - oldh);
                                composition.RestoreScene();
                                // Without a fresh break the row asks for a new region. With one,
                                // it falls through to Flush so that it gets placed.
                                if (!_freshBreak)
                                {
                                    _state = MeasureState.FreshBreak;
                                    return MeasureResult.BreakBefore;
                                }
                                else
                                {
                                    _state = MeasureState.Flush;
                                }
                                break;
                            }
                            else if (ok)
                            {
                                //пустая строка
                                composition.Content.RemoveRange(oldh, composition.Content.Count - oldh);
                            }
                            else
                            {
                                //выравнивание по фиксированной высоте
                                for (int i = oldh, n = composition.Content.Count; i < n; i++)
                                {
                                    // The i-th added area belongs to the i-th cell, which holds
                                    // because each cell adds exactly one area in order.
                                    TableCell tableCell = _cells[i - oldh];
                                    Area area = composition.Content[i];
                                    area.Height = h;
                                    if (area is Composition)
                                    {
                                        area.ResetScene();
                                        Composition child = (Composition)area;
                                        Composition.AlignHorizontal(child, tableCell.AlignmentResolved, Layout.Vertical);
                                        Composition.AlignVertical(child, tableCell.AlignmentResolved, Layout.Vertical);
                                    }
                                }
                                //учет занятого регионом пространства
                                composition.ActiveHeight += h + MarginsResolved.Top + MarginsResolved.Bottom;
                            }
                            // Set even for an empty row (0), so ActiveHeight always reflects the
                            // last pass.
                            _activeHeight = h;
                            // Undoes the Top offset and the per-cell Left shifts applied in Create
                            // and in the loop.
                            composition.RestoreScene();
                            // The FreshBreak state makes the continuation call treat the next
                            // region as fresh.
                            if (broken)
                            {
                                _state = MeasureState.FreshBreak;
                                return MeasureResult.ContentBreak;
                            }
                            else
                            {
                                _state = MeasureState.End;
                            }
                        }
                        break;
                    case MeasureState.Flush:
                        {
                            // Flush follows Layout's steps but never breaks: every cell is
                            // measured with MasterFlush.
                            int oldh = composition.Content.Count;
                            float h = 0;
                            bool ok = true;
                            for (int i = 0, n = _cells.Count; i < n; i++)
                            {
                                TableCell cell = _cells[i];
                                // Becomes false only when the cell's measure added an area.
                                // Otherwise a placeholder area keeps one area per cell.
                                bool simple = true;
                                if (!cell.Measured)
                                {
                                    //динамическое вычисление ширины ячейки по пропорции
                                    switch (cell.Width.Type)
                                    {
                                        case WidthType.Fixed:
                                            cell.ActiveWidth = ((FixedWidth)cell.Width).Value;
                                            break;
                                        case WidthType.Relative:
                                        case WidthType.Max:
                                        case WidthType.Auto:
                                            if (_sw > 0)
                                            {
                                                cell.ActiveWidth = cell.GetBounds(composition, graphics).Max * _dw / _sw - cell.MarginsResolved.Left - cell.MarginsResolved.Right;
                                            }
                                            break;
                                        default:
                                            break;
                                    }
                                    //разметка ячеек
                                    int oldc = composition.Content.Count;
                                    cell.Measure(composition, graphics, MeasureMode.MasterFlush);
                                    int newc = composition.Content.Count;
                                    // Compares content counts to detect whether the cell produced
                                    // an area, since a flushed cell may add nothing.
                                    if (oldc < newc)
                                    {
                                        Area area = composition.Content[composition.Content.Count - 1];
                                        if (!area.Empty)
                                        {
                                            float ah = area.Height;
                                            if (h < ah)
                                            {
                                                h = ah;
                                            }
                                            ok = false;
                                        }
                                        simple = false;
                                    }
                                }
                                if (simple)
                                {
                                    //простое добавление ячейки
                                    Area area = new Area();
                                    area.Left = composition.Scene.Left + cell.MarginsResolved.Left;
                                    area.Top = composition.Scene.Top;
                                    area.Width = cell.ActiveWidth;
                                    area.Borders = cell.BordersResolved;
                                    if (cell.MarginsResolved.Left > 0 || cell.MarginsResolved.Right > 0)
                                    {
                                        area.Margins = new Margins(cell.MarginsResolved.Left, cell.MarginsResolved.Right, 0, 0);
                                    }
                                    area.Paddings = cell.Paddings;
                                    area.Background = cell.Background;
                                    composition.Content.Add(area);
                                    area.Parent = composition;
                                }
                                //смещение фокуса изменения ширины
                                composition.Scene.Left += cell.ActiveWidth + cell.MarginsResolved.Left + cell.MarginsResolved.Right;
                            }
                            // A row with no visible content takes no height and leaves no areas
                            // behind.
                            if (ok)
                            {
                                //пустая строка
                                composition.Content.RemoveRange(oldh, composition.Content.Count - oldh);
                            }
                            else
                            {
                                // Fixed, relative and max rows use the target height and ignore
                                // the content height. Auto rows keep the tallest cell.
                                if (_height.Type != HeightType.Auto)
                                {
                                    h = sizeHeight;
                                }
                                //выравнивание по фиксированной высоте
                                for (int i = oldh, n = composition.Content.Count; i < n; i++)
                                {
                                    // Same one-area-per-cell pairing as in Layout.
                                    TableCell tableCell = _cells[i - oldh];
                                    Area area = composition.Content[i];
                                    area.Height = h;
                                    if (area is Composition)
                                    {
                                        area.ResetScene();
                                        Composition.AlignHorizontal((Composition)area, tableCell.AlignmentResolved, Layout.Vertical);
                                        Composition.AlignVertical((Composition)area, tableCell.AlignmentResolved, Layout.Vertical);
                                    }
                                }
                                //учет занятого регионом пространства
                                composition.ActiveHeight += h + MarginsResolved.Top + MarginsResolved.Bottom;
                            }
                            _activeHeight = h;
                            // Restores the scene saved in Create, so the composition's scene is
                            // unchanged apart from ActiveHeight.
                            composition.RestoreScene();
                            _state = MeasureState.End;
                        }
                        break;
                    default:
                        break;
                }
                // Only the End state leaves the loop; the other states loop back for the next
                // step.
                if (_state == MeasureState.End)
                {
                    break;
                }
            }
            // Reached only after Layout without a split or after Flush.
            return MeasureResult.Ok;
        }

        public override void Process(Visitor visitor)
        {
            // Depth-first walk: the visitor enters the row, visits each cell in order, then exits
            // the row.
            visitor.Process(this);
            for (int i = 0, n = _cells.Count; i < n; i++)
            {
                _cells[i].Process(visitor);
            }
            visitor.Exit(this);
        }

        public override void Reset()
        {
            // Cells are reset first so that a re-measure lays out their content again. The row's
            // measure state is then cleared by the base Reset.
            for (int i = 0, n = _cells.Count; i < n; i++)
            {
                _cells[i].Reset();
            }
            _activeHeight = 0;
            base.Reset();
        }

        public override ElementType Type
        {
            get
            {
                return ElementType.TableRow;
            }
        }
    }
}

*Graph
AppType	Stand
GraphType	1
Prompt	0
Name	Volume and height
Background	Background
Frame	Axis	Axis
TitleFont	Text	Title
TitleSize	500
Title	Volume and height vs [XAxis]|[DataSource]
Legend	Text	Legend
LegendTitle	Text	LegendTitle
XAxisColumn	0	Age
YAxisColumn	-1
ThemeColumn	-1

*Series
Series	[ColName]	7	m³/ha	Volume	0			Line1	Line1	7	Line1	Black	30
Series	[ColName]	5	m	Height	1			Line2	Line2	11	Line2	Black	30

*Axis
ID	0
Scale	500	Text	Scale		0
TitleFont	Text	AxisTitle
Title	[XSeries] [XUnit]
TitleSize	0
Tick	50	50	Tick	Tick
TickMinor	0	0	0	TickMinor	TickMinor
Override	0	0	0	0	0
Grid	1	Grid	Grid

*Axis
ID	1
Scale	500	Text	Scale		0
TitleFont	Text	AxisTitle
Title	[Y1Series] [Y1Unit]
TitleSize	0
Tick	50	50	Tick	Tick
TickMinor	0	0	0	TickMinor	TickMinor
Override	0	0	0	0	0
Grid	1	Grid	Grid

*Axis
ID	2
Scale	500	Text	Scale		0
TitleFont	Text	AxisTitle
Title	[Y2Series] [Y2Unit]
TitleSize	0
Tick	50	50	Tick	Tick
TickMinor	0	0	0	TickMinor	TickMinor
Override	0	0	0	0	0
Grid	1	Grid	Grid


*COLUMNS
'ID	Name	Units	Decimals
0	Age	yr	0
1	Volume	m3/ha	1
2	Height	m	1
3	Species		0

*GROUPS
'Group	Range
All	0-3

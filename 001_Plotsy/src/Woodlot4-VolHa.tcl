*COLUMNS
'ID	Desc	Units
0	Year	yr
1	Calendar Year	yr
2	Average Volume Per Ha	m3/ha

*GROUPS
'Groups	Range	DontSort
All	2	1

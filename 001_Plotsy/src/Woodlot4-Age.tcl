*COLUMNS
'ID	Desc	Units
0	Year	yr
1	Calendar Year	yr
2	Average Harvest Age	yr

*GROUPS
'Groups	Range	DontSort
All	2	1

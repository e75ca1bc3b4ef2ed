*COLUMNS
'ID	Desc	Units
0	Year	yr
1	Calendar Year	yr
2	Natural	m3
3	Managed	m3

*GROUPS
'Groups	Range	DontSort
All	2,3	1

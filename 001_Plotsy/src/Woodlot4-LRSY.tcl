*COLUMNS
'ID	Desc	Units
0	Year	yr
1	Calendar Year	yr
2	LRSY	m3/yr
3	Harvest	m3/yr
4	Ingrowth	m3/yr

*GROUPS
'Groups	Range	DontSort
All	2,3,4	1

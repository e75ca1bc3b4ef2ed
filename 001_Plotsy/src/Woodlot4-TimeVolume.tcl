*COLUMNS
'ID	Desc	Units
0	Year	yr
1	Calendar Year	yr
2	Net Down	m3
3	Mature Deciduous	m3
4	Mature Conifer	m3
5	Immature Deciduous	m3
6	Immature Conifer	m3

*GROUPS
'Groups	Range	DontSort
All	2,3,4,5,6	1
